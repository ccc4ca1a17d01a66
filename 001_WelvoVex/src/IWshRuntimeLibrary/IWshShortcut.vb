Option Strict Off
Option Explicit On
Imports WelvoVex
Namespace Global.IWshRuntimeLibrary

'''<summary>
'''The IWshShortcut interface
'''</summary>
<System.Runtime.InteropServices.ComImportAttribute(),  _
 System.Runtime.InteropServices.GuidAttribute("F935DC23-1CF0-11D0-ADB9-00C04FD58A0B"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.InteropServices", "4.8.9032.0"),  _
 System.Reflection.DefaultMemberAttribute("FullName")>  _
Public Interface IWshShortcut
    
    '''<summary>
    '''Property FullName
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(0)>  _
    ReadOnly Property FullName() As String
    
    '''<summary>
    '''Property Arguments
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1000)>  _
    Property Arguments() As String
    
    '''<summary>
    '''Property Description
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1001)>  _
    Property Description() As String
    
    '''<summary>
    '''Property Hotkey
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1002)>  _
    Property Hotkey() As String
    
    '''<summary>
    '''Property IconLocation
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1003)>  _
    Property IconLocation() As String
    
    '''<summary>
    '''Property RelativePath
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1004)>  _
    WriteOnly Property RelativePath() As String
    
    '''<summary>
    '''Property TargetPath
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1005)>  _
    Property TargetPath() As String
    
    '''<summary>
    '''Property WindowStyle
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1006)>  _
    Property WindowStyle() As Integer
    
    '''<summary>
    '''Property WorkingDirectory
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(1007)>  _
    Property WorkingDirectory() As String
    
    '''<summary>
    '''Function Load
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(2000)>  _
    Sub Load(ByVal PathLink As String)
    
    '''<summary>
    '''Function Save
    '''</summary>
    <System.Runtime.InteropServices.DispIdAttribute(2001)>  _
    Sub Save()
End Interface
End Namespace
