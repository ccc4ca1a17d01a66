' Finds add-on DLLs in a folder, loads each one from its bytes, and adds one ribbon or toolbar
' button per add-on. Each button's Tag carries an AddOnsExtraInfo holding the add-on's title,
' version and icon. OpenCustomAssembly later takes that info, finds the already loaded assembly by
' name and version, creates its MainForm and shows it as an MDI child of the principal form.
' ResolveMissingAssembly has the signature of an AppDomain.AssemblyResolve handler. It answers
' dependency requests from assemblies already in memory, rewriting listed library version numbers
' in the name, or from DLLs in the application folder. Private Boolean switches turn on
' diagnostics appended to a text file in the user's documents folder.
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinToolbars

Imports System.IO
Imports System.Reflection

Public Class AddOnsManager

    ''' <summary>
    ''' LOG_TO_FILE appends here. When the first switch is on, LoadAddOns deletes the file first, so
    ''' each logged run starts with an empty file.
    ''' </summary>
    Private Property oPathToLogFile As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\Log_AddOns.txt"
    ''' <summary>
    ''' All switches are off here, and each gates one logging step. Step 04 runs only from inside
    ''' step 03, so it needs both switches on.
    ''' </summary>
    Private Property oStep01_LogAllAddOnsFound As Boolean = False
    Private Property oStep02_LogCurrentlyLoadedAssemblies As Boolean = False
    Private Property oStep03_LogOpeningAddOn As Boolean = False
    Private Property oStep04_LogReferencedAssemblies As Boolean = False
    Private Property oStep05_LogResolveMissingAssembly As Boolean = False

    ''' <summary>
    ''' oActivateAddOns sets every button's enabled state, and IsGenericTrial picks both the caption
    ''' suffix and the target container. Any exception stops the remaining add-ons and shows a
    ''' single error message.
    ''' </summary>
    Public Sub LoadAddOns(ByVal oUltraToolbarsManager As UltraToolbarsManager, ByVal oActivateAddOns As Boolean, ByVal oAddOnsFolder As String, ByVal IsGenericTrial As Boolean)
        Try
            If oStep01_LogAllAddOnsFound Then
                MsgBox("Log file: " + oPathToLogFile)
                If File.Exists(oPathToLogFile) Then
                    File.Delete(oPathToLogFile)
                End If

                Step01_LogAllAddOnsFound(oAddOnsFolder)
            End If

            ' Searches the folder and all its subfolders, sorted by full path so buttons are added
            ' in a repeatable order.
            For Each F In From x In Directory.GetFiles(oAddOnsFolder, "BMSAddOn*.dll", SearchOption.AllDirectories) Order By x.ToString
                ' Loading from a byte array keeps the file unlocked. OpenCustomAssembly later
                ' finds this assembly among the AppDomain's loaded assemblies rather than by path.
                Dim oAssy As Assembly = Assembly.Load(File.ReadAllBytes(F))
                Dim oAddOnsExtraInfo As New AddOnsExtraInfo
                With oAddOnsExtraInfo
                    ' Indexing (0) throws when the add-on has no title or description attribute.
                    ' The outer Catch then ends the loop, so later add-ons are not listed.
                    .Title = TryCast(oAssy.GetCustomAttributes(GetType(AssemblyTitleAttribute), True)(0), AssemblyTitleAttribute).Title
                    .Description = TryCast(oAssy.GetCustomAttributes(GetType(AssemblyDescriptionAttribute), True)(0), AssemblyDescriptionAttribute).Description
                    .AssemblyName = oAssy.GetName().Name
                    .Version = oAssy.GetName().Version
                    .PathToFile = F

                    ' The resource base name depends on the name prefix. If the whole resource set
                    ' is missing, GetObject throws and the outer Catch ends the loop. A missing
                    ' AppIcon alone leaves Icon as Nothing, and the default image is used below.
                    If oAssy.GetName.Name.StartsWith("BMSAddOn_CS") Then
                        'Mit ResxEmbeddedRes Methode
                        Dim rm As New System.Resources.ResourceManager(oAssy.GetName().Name + ".Properties.Resources", oAssy)
                        If Not IsNothing(rm.GetObject("AppIcon")) Then
                            .Icon = CType(rm.GetObject("AppIcon"), System.Drawing.Image)
                        End If
                    Else
                        Dim rm2 As New System.Resources.ResourceManager(oAssy.GetName().Name + ".Resources", oAssy)
                        If Not IsNothing(rm2.GetObject("AppIcon")) Then
                            .Icon = CType(rm2.GetObject("AppIcon"), System.Drawing.Image)
                        End If
                    End If
                End With

                'Add-Ons anzeigen
                Dim oToolName As String

                ' The trial suffix becomes part of the tool key, so trial and non-trial keys for
                ' the same title differ.
                If IsGenericTrial Then
                    oToolName = oAddOnsExtraInfo.Title & " (Trial)"
                Else
                    oToolName = oAddOnsExtraInfo.Title
                End If

                ' Tool keys must be unique in the manager, so each clash appends the counter to
                ' the already changed name. For example, Foo becomes Foo1, and if Foo1 also exists
                ' it becomes Foo12, with one message box per clash.
                Dim oCount As Int16 = 0
                While oUltraToolbarsManager.Tools.Exists(oToolName)
                    MsgBox("There add-on " + oToolName + " is duplicated.", MsgBoxStyle.Information, "BMS365")
                    oCount += 1
                    oToolName += oCount.ToString
                End While
                Dim tool As New ButtonTool(oToolName)
                tool.SharedProps.Caption = oToolName
                tool.SharedProps.ToolTipText = oAddOnsExtraInfo.Description + vbNewLine + "Version: " + oAddOnsExtraInfo.Version.ToString
                ' The Tag carries the AddOnsExtraInfo object that OpenCustomAssembly needs to find
                ' the loaded assembly by name and version.
                tool.SharedProps.Tag = oAddOnsExtraInfo
                tool.SharedProps.DisplayStyle = ToolDisplayStyle.ImageAndText

                If Not IsNothing(oAddOnsExtraInfo.Icon) Then
                    tool.SharedProps.AppearancesLarge.Appearance.Image = oAddOnsExtraInfo.Icon
                    tool.SharedProps.AppearancesSmall.Appearance.Image = oAddOnsExtraInfo.Icon
                Else
                    tool.SharedProps.AppearancesLarge.Appearance.Image = My.Resources.axApplicationAdd
                    tool.SharedProps.AppearancesSmall.Appearance.Image = My.Resources.axApplicationAdd
                End If

                ' The tool must be in the manager's Tools collection before it can be placed by
                ' key in a ribbon group, popup menu or toolbar below.
                oUltraToolbarsManager.Tools.Add(tool)
                ' Enabled is set on the root tool's SharedProps, which every placed instance of
                ' the key shares.
                oUltraToolbarsManager.Tools(tool.Key).SharedProps.Enabled = oActivateAddOns

                ' Trial mode targets the Add-Ons Explorer ribbon tab first, and otherwise a popup
                ' menu tool with that key. If neither exists, the tool is registered but placed
                ' nowhere.
                If IsGenericTrial Then
                    If oUltraToolbarsManager.Ribbon.Tabs.Exists("Add-Ons Explorer") Then
                        ' Inserting at the group's current count appends the button after the
                        ' existing ones.
                        oUltraToolbarsManager.Ribbon.Tabs("Add-Ons Explorer").Groups("GroupAddOns").Tools.InsertTool(oUltraToolbarsManager.Ribbon.Tabs("Add-Ons Explorer").Groups("GroupAddOns").Tools.Count, (tool).Key)
                    ElseIf oUltraToolbarsManager.Tools.Exists("Add-Ons Explorer") Then
                        TryCast(oUltraToolbarsManager.Tools("Add-Ons Explorer"), PopupMenuTool).Tools.AddTool(tool.Key)
                    End If
                Else
                    If oUltraToolbarsManager.Ribbon.Tabs.Exists("Add-Ons") Then
                        oUltraToolbarsManager.Ribbon.Tabs("Add-Ons").Groups("GroupAddOns").Tools.InsertTool(oUltraToolbarsManager.Ribbon.Tabs("Add-Ons").Groups("GroupAddOns").Tools.Count, (tool).Key)
                    Else
                        ' Without an Add-Ons tab, the button goes into the first toolbar ahead of
                        ' its last two tools. With 5 tools it is inserted at index 3. With fewer
                        ' than two tools the index is negative and the insert throws.
                        Dim oToolCount As Short = oUltraToolbarsManager.Toolbars(0).Tools.Count
                        oUltraToolbarsManager.Toolbars(0).Tools.InsertTool(oToolCount - 2, (tool).Key)
                    End If
                End If
            Next

            ' Runs after the loop so the list includes the add-on assemblies just loaded.
            If oStep02_LogCurrentlyLoadedAssemblies Then
                Step02_LogCurrentlyLoadedAssenblies()
            End If
        Catch ex As Exception
            MsgBox("Error while loading Add-Ons list ... " + vbNewLine + ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

    Public Sub OpenCustomAssembly(ByVal oAddOnSharedData As BMScommon.AddOnSharedData, ByVal oAddOnsExtraInfo As AddOnsExtraInfo, ByVal oPrincipalForm As Form, ByVal oAddOnMainFormName As String)
        Try
            ' A child that is already open under this name is brought forward and maximized, so at
            ' most one instance per oAddOnMainFormName exists.
            For Each F As Form In oPrincipalForm.MdiChildren
                If F.Name = oAddOnMainFormName Then
                    F.Focus()
                    F.WindowState = FormWindowState.Maximized
                    Exit Sub
                End If
            Next

            ' Only assemblies already in the AppDomain are searched, matching both simple name and
            ' version. LoadAddOns must therefore have loaded this add-on earlier in the session.
            Dim oAssembly As Assembly = AppDomain.CurrentDomain.GetAssemblies.FirstOrDefault(Function(oAssyInMemory) oAssyInMemory.GetName().Name = oAddOnsExtraInfo.AssemblyName And oAssyInMemory.GetName.Version = oAddOnsExtraInfo.Version)

            If IsNothing(oAssembly) Then
                MsgBox("The selected Add-On can't be loaded.", MsgBoxStyle.Critical, "BMS365")
                Exit Sub
            End If

            If oStep03_LogOpeningAddOn Then
                Step03_LogOpeningAddOn(oAssembly)
            End If

            ' The entry type must be named <AssemblyName>.MainForm. If that type is missing,
            ' CreateInstance throws. If it is not a Form, oNewForm is Nothing and the next line
            ' throws. Both cases end in the second Catch.
            Dim oNewForm As Form = TryCast(Activator.CreateInstance(oAssembly.GetType(oAssembly.GetName.Name + ".MainForm")), Form)
            ' Naming the form is what lets the MdiChildren check above find it on the next call.
            oNewForm.Name = oAddOnMainFormName

            ' Shared data is injected by reflection only when the form exposes a public property
            ' with exactly this name; otherwise the form opens without it.
            If Not oNewForm.GetType.GetProperty("oAddOnSharedData") Is Nothing Then
                oNewForm.GetType.GetProperty("oAddOnSharedData").SetValue(oNewForm, oAddOnSharedData, Nothing)
            End If

            oNewForm.MdiParent = oPrincipalForm
            oNewForm.WindowState = FormWindowState.Normal
            oNewForm.Show()
            oNewForm.WindowState = FormWindowState.Maximized
        Catch ex As System.Reflection.TargetInvocationException
            Dim i As System.Exception = ex.InnerException
            MsgBox("Error while opening Add-On (1). " + vbNewLine + ex.Message + vbNewLine + i.Message.ToString, MsgBoxStyle.Critical, "BMS365")
        Catch ex As Exception
            MsgBox("Error while opening Add-On (2)." + vbNewLine + ex.Message, MsgBoxStyle.Critical, "BMS365")
        End Try
    End Sub

    ''' <summary>
    ''' Returning Nothing tells the runtime the name stays unresolved, so the load then fails as it
    ''' would without a handler.
    ''' </summary>
    Public Function ResolveMissingAssembly(sender As Object, ByVal args As System.ResolveEventArgs) As System.Reflection.Assembly
        Try
            'Using este método a uso de las librerias está abierto más facilmente.
            'La idea es ir añadiendo más resoluciones en la medida en que se necesiten.
            If args.Name.Contains(".resources") Then
                'Salir (return null) si el nombre del Assembly pertence a un resource...
                'Esto está relacionado con las librerías de RDL.. dejarlo en null para que no interfiera
                'search a loaded assembly with the same name as the dependency (any version)...
                Return Nothing
            End If

            ' Takes the simple name before the first comma and rewrites each listed version number
            ' to LatestInfragisticsVersion, so a request for Lib.v19.1 is answered with Lib.v22.2.
            ' Replace acts anywhere in the name, and numbers not listed are left unchanged.
            Dim oAssyName As String = args.Name.Split(","c)(0).Replace("16.2", LatestInfragisticsVersion) _
                                      .Replace("17.1", LatestInfragisticsVersion) _
                                      .Replace("17.2", LatestInfragisticsVersion) _
                                      .Replace("18.1", LatestInfragisticsVersion) _
                                      .Replace("18.2", LatestInfragisticsVersion) _
                                      .Replace("19.1", LatestInfragisticsVersion) _
                                      .Replace("19.2", LatestInfragisticsVersion) _
                                      .Replace("20.1", LatestInfragisticsVersion) _
                                      .Replace("20.2", LatestInfragisticsVersion) _
                                      .Replace("21.1", LatestInfragisticsVersion) _
                                      .Replace("21.2", LatestInfragisticsVersion) _
                                      .Replace("22.1", LatestInfragisticsVersion)

            ' Only simple names are compared, so an in-memory assembly of any version, culture or
            ' key satisfies the request.
            Dim oFoundAssemblyInMemory As Assembly = AppDomain.CurrentDomain.GetAssemblies.FirstOrDefault(Function(a) a.FullName.Split(","c)(0) = oAssyName)

            If Not IsNothing(oFoundAssemblyInMemory) Then
                If Me.oStep05_LogResolveMissingAssembly Then
                    LOG_TO_FILE("Missing Assembly: " & args.Name & vbNewLine & " --> Found in Memory: " & oFoundAssemblyInMemory.FullName + vbNewLine)
                End If
                Return oFoundAssemblyInMemory
            End If


            'Try to resolve ... other assemblies...
            Dim oFolder As String = AppDomain.CurrentDomain.BaseDirectory
            ' Falls back to <simple name>.dll in the application base folder, loaded from bytes
            ' like the add-ons.
            Dim oAssyFilName As String = oAssyName + ".dll".ToLower
            Dim oAssy As Assembly = Me.LoadAssemblyFromFile(oFolder & oAssyFilName)
            If Not oAssy Is Nothing Then
                Return oAssy
            End If

            If Me.oStep05_LogResolveMissingAssembly AndAlso args.Name.StartsWith("BMS") Then
                LOG_TO_FILE("Missing BMS Assembly: " + args.Name)
            End If

            If Me.oStep05_LogResolveMissingAssembly Then
                LOG_TO_FILE("Missing Assembly: " & args.Name & " ***  NOT RESOLVED ***")
            End If

            Return Nothing

        Catch ex As Exception
            ' An error shows a message and returns Nothing, so the runtime then reports the
            ' original load failure.
            MsgBox("Error while trying to load missing assembly." + vbNewLine + ex.Message, MsgBoxStyle.Critical, "BMS365")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Target of the version rewrite in ResolveMissingAssembly.
    ''' </summary>
    Const LatestInfragisticsVersion As String = "22.2"
    ''' <summary>
    ''' Returns Nothing when the file does not exist or cannot be loaded; load errors also show a
    ''' message box.
    ''' </summary>
    Private Function LoadAssemblyFromFile(ByVal oPathToLegacyAssemblyFile As String) As System.Reflection.Assembly
        Try
            If IO.File.Exists(oPathToLegacyAssemblyFile) Then
                ' Loading from bytes keeps the file unlocked. Each call creates a new assembly
                ' instance, even for the same file.
                Dim oFoundAssembly As System.Reflection.Assembly = Reflection.Assembly.Load(File.ReadAllBytes(oPathToLegacyAssemblyFile))

                If Not IsNothing(oFoundAssembly) Then
                    If Me.oStep05_LogResolveMissingAssembly Then
                        LOG_TO_FILE("Missing Assembly: " & Path.GetFileNameWithoutExtension(oPathToLegacyAssemblyFile) & vbNewLine & " --> Loading from file: " & oPathToLegacyAssemblyFile + vbNewLine)
                    End If
                    Return oFoundAssembly
                Else
                    If Me.oStep05_LogResolveMissingAssembly Then
                        LOG_TO_FILE("Missing Assembly: " & Path.GetFileNameWithoutExtension(oPathToLegacyAssemblyFile) & vbNewLine & " --> NOT FOUND in file. " + vbNewLine)
                    End If
                    Return Nothing
                End If
            End If

            Return Nothing
        Catch ex As Exception
            MsgBox("Error while loading assembly from file. " + vbNewLine + ex.Message, MsgBoxStyle.Critical, "BMS365")
            Return Nothing
        End Try
    End Function

#Region "Logging"

    ''' <summary>
    ''' Counts with the same pattern and subfolder search as LoadAddOns, so the logged total matches
    ''' the files it tries to add.
    ''' </summary>
    Private Sub Step01_LogAllAddOnsFound(ByVal oAddOnsFolder As String)
        Try
            LOG_TO_FILE(StrDup(120, "."))
            LOG_TO_FILE("Loading Add-Ons. Total found (" & oAddOnsFolder & "): " & CStr(Directory.GetFiles(oAddOnsFolder, "BMSAddOn*.dll", SearchOption.AllDirectories).Count))
            LOG_TO_FILE(StrDup(120, ".") & vbNewLine)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub Step02_LogCurrentlyLoadedAssenblies()
        Try
            LOG_TO_FILE(StrDup(120, "-"))
            LOG_TO_FILE("Total Currently Loaded Assemblies: " & CStr(AppDomain.CurrentDomain.GetAssemblies.Count))

            ' Sorted by simple name so every run lists assemblies in the same order.
            For Each A As System.Reflection.Assembly In From x As Reflection.Assembly In AppDomain.CurrentDomain.GetAssemblies() Order By x.GetName().Name
                LOG_TO_FILE("    " & A.FullName.ToString)
            Next
            LOG_TO_FILE("")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Frames the add-on's full name in dotted lines and nests the referenced-assembly list inside
    ''' when step 04 is on.
    ''' </summary>
    Private Sub Step03_LogOpeningAddOn(ByVal oAssembly As Assembly)
        Try
            LOG_TO_FILE("")
            LOG_TO_FILE(StrDup(120, "."))
            LOG_TO_FILE("Opening Add-On: " & oAssembly.ToString)

            If oStep04_LogReferencedAssemblies Then
                Step04_LogReferencedAssemblies(oAssembly)
            End If

            LOG_TO_FILE(StrDup(120, ".") & vbNewLine)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Step04_LogReferencedAssemblies(ByVal oAssy As Assembly)
        Try
            ' Lists the add-on's compile-time references with their versions next to the
            ' loaded-assembly count, for comparison with step 05's resolution entries.
            LOG_TO_FILE("-AddOn: " & oAssy.GetName().Name & " - Total Referenced Assemblies: " & CStr(oAssy.GetReferencedAssemblies().Count))
            LOG_TO_FILE("   -Total Currently Loaded Assemblies: " & CStr(AppDomain.CurrentDomain.GetAssemblies.Count))

            LOG_TO_FILE("   -Referenced Assemblies: ")
            For Each F In From x In oAssy.GetReferencedAssemblies() Order By x.Name
                LOG_TO_FILE("          " & F.Name & " - v: " & F.Version.ToString)
            Next
            LOG_TO_FILE(StrDup(120, "-") & vbNewLine)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Opens, appends one line and closes on every call, so each message reaches the file at once.
    ''' Failures are ignored so logging cannot interrupt loading or resolving.
    ''' </summary>
    Private Sub LOG_TO_FILE(ByVal msg As String)
        Try
            Dim writer As New StreamWriter(oPathToLogFile, True)
            writer.WriteLine(msg)
            writer.Close()
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
