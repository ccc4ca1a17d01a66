' Holds a list of mapping definitions and saves or loads it as XML at the path held in
' oCONSOLIDATOR_MAPP_FILE_WITH_PATH. SaveToFile serializes the whole collection twice: first to a
' backup path, then to the main file. LoadFromFile reads only the main file and swaps in its list.
' Each MappingDefiniton carries a type (Visual or Excel) plus database, entity, currency and
' account mapping settings. Its setters refuse Nothing for required values, show a message box and
' clear IsMappingWellDefined; which values are required depends on MappingType, so it has to be
' set before the values it governs.
Imports System.IO
Imports System.Xml.Serialization
Imports System.ComponentModel.DataAnnotations

Public Class MappingDefenitionCollection

    Public MappingDefinitionsList As New System.Collections.Generic.List(Of MappingDefiniton)

    Public Sub SaveToFile()
        Try
            Dim serializer1 As XmlSerializer
            ' One serializer, built from the runtime type, is reused for both writes, so the
            ' backup and the main file hold the same XML.
            serializer1 = New XmlSerializer(Me.GetType)

            'Save to a backup file
            Using writer As New System.IO.StreamWriter(BuildBackupFileNameWithPathAndTimeStamp(oCONSOLIDATOR_MAPP_FILE_WITH_PATH))
                serializer1.Serialize(writer, Me)
                writer.Close()
            End Using

            ' The backup is written before the main file, so if this write fails the backup of
            ' this save remains.
            Using writer1 As New System.IO.StreamWriter(oCONSOLIDATOR_MAPP_FILE_WITH_PATH)
                serializer1.Serialize(writer1, Me)
                writer1.Close()
            End Using
        Catch ex As Exception
            ' A failure in either write ends the save here with a message box and is not rethrown,
            ' so the caller sees no exception.
            MsgBox("Error while saving consolidation mappings definitions to file " & vbCrLf &
                           ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    Public Sub LoadFromFile()
        Try
            Dim deserializedObject As New MappingDefenitionCollection
            Dim deserializer As XmlSerializer
            deserializer = New XmlSerializer(Me.GetType)
            Using reader As New System.IO.StreamReader(oCONSOLIDATOR_MAPP_FILE_WITH_PATH)
                ' The XML root must match MappingDefenitionCollection. A missing file or
                ' unreadable content throws and lands in the Catch.
                deserializedObject = CType(deserializer.Deserialize(reader), MappingDefenitionCollection)
                reader.Close()
            End Using
            ' Only the list is copied over, and only after a complete read, so a failed load
            ' leaves the current list unchanged.
            Me.MappingDefinitionsList = deserializedObject.MappingDefinitionsList

        Catch ex As Exception
            MsgBox("Error while loading consolidation mappings definitions  from file " & vbCrLf &
                           ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub
End Class


Public Class MappingDefiniton
    <Key()> Private _MappedFriendlyName As String
    Private _IsDisabled As Boolean
    Public Property MappedFriendlyName As String
        Set(value As String)
            ' Nothing is refused here: the previous value stays, a message box appears and the
            ' mapping is flagged as not well defined. An empty string is accepted.
            If value Is Nothing Then
                MsgBox("The Mapped Friendly name can't be empty!")
                Me.IsMappingWellDefined = False
            Else
                _MappedFriendlyName = value
            End If
        End Set
        Get
            Return _MappedFriendlyName
        End Get
    End Property
    Public Property IsDisabled As Boolean
        Set(value As Boolean)
            _IsDisabled = value
        End Set
        Get
            Return _IsDisabled
        End Get
    End Property

    Private _MappingType As MappingTypeEnum
    Public Enum MappingTypeEnum
        Visual
        Excel
    End Enum

    Public Property MappingType As MappingTypeEnum
        Set(value As MappingTypeEnum)
            _MappingType = value
        End Set

        Get
            Return _MappingType
        End Get
    End Property


    Private _MasterDB As String
    Public Property MasterDB As String
        Set(value As String)
            If value Is Nothing Then
                MsgBox("The Master database can't be empty!")
                Me.IsMappingWellDefined = False
            Else
                _MasterDB = value
            End If
        End Set
        Get
            Return _MasterDB
        End Get
    End Property
    Private _MappedDB As String
    Public Property MappedDB As String
        Set(value As String)
            ' Required only for Visual mappings. The check reads MappingType as it stands at that
            ' moment, and the default is Visual (value 0). So assigning MappedDB = Nothing before
            ' MappingType = Excel is still rejected.
            If Me.MappingType = MappingTypeEnum.Visual AndAlso value Is Nothing Then
                MsgBox("The Mapped database can't be empty!")
                Me.IsMappingWellDefined = False
            Else
                _MappedDB = value
            End If
        End Set
        Get
            Return _MappedDB
        End Get
    End Property

    Private _ExcelFileName As String
    Public Property ExcelFileName As String
        Set(value As String)
            ' This mirrors the MappedDB rule: the value is required only when MappingType is
            ' already Excel. A mapping still at the default Visual type accepts Nothing here.
            If Me.MappingType = MappingTypeEnum.Excel AndAlso value Is Nothing Then
                MsgBox("The Excel file name can't be empty!")
                Me.IsMappingWellDefined = False
            Else
                _ExcelFileName = value
            End If
        End Set
        Get
            Return _ExcelFileName
        End Get
    End Property

    Private _MappedEntityId As String
    Public Property MappedEntityId As String
        Set(value As String)
            ' Same Visual-only rule and ordering dependence as MappedDB.
            If Me.MappingType = MappingTypeEnum.Visual AndAlso value Is Nothing Then
                MsgBox("The Mapped Entity Id can't be empty!")
                Me.IsMappingWellDefined = False
            Else
                _MappedEntityId = value
            End If
        End Set
        Get
            Return _MappedEntityId
        End Get
    End Property

    Private _MappedCurrencyId As String
    Public Property MappedCurrencyId As String
        Set(value As String)
            If Me.MappingType = MappingTypeEnum.Visual AndAlso value Is Nothing Then
                MsgBox("The Mapped Currency Id can't be empty!")
                Me.IsMappingWellDefined = False
            Else
                _MappedCurrencyId = value
            End If
        End Set
        Get
            Return _MappedCurrencyId
        End Get
    End Property

    Private _MappedExchangeRate As Decimal
    Public Property MappedExchangeRate As Decimal
        Set(value As Decimal)
            _MappedExchangeRate = value
        End Set
        Get
            Return _MappedExchangeRate
        End Get
    End Property
    ''' <summary>
    ''' Starts True and is turned False only by the refusing setters above; nothing shown sets it
    ''' back to True. As a public property it is also written to the XML and read back with the
    ''' rest.
    ''' </summary>
    Private _IsMappingWellDefined As Boolean = True
    Public Property IsMappingWellDefined As Boolean
        Set(value As Boolean)
            _IsMappingWellDefined = value
        End Set
        Get
            Return _IsMappingWellDefined
        End Get
    End Property
    Private _AccountMappings As List(Of AccountMapping)
    Public Property AccountMappings As List(Of AccountMapping)
        Set(value As List(Of AccountMapping))
            _AccountMappings = value
        End Set
        Get
            Return _AccountMappings
        End Get
    End Property
    Public Sub New()
        ' A new mapping, including one created while loading XML, starts with an empty account
        ' list rather than Nothing.
        AccountMappings = New List(Of AccountMapping)
    End Sub

    Public Overrides Function ToString() As String
        ' Returns the friendly name, which is Nothing until one is set.
        Return MappedFriendlyName
    End Function

    Private _HideMappedAccountDesc As Boolean
    Public Property HideMappedAccountDesc As Boolean
        Set(value As Boolean)
            _HideMappedAccountDesc = value
        End Set
        Get
            Return _HideMappedAccountDesc
        End Get
    End Property

End Class
