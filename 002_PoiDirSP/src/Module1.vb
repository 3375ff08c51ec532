' Holds state shared across the forms: the map folder path that frmMain's copy and delete routines
' use as their target, and the Bouquet XML document that frmMain loads, lists and reads when
' copying. Also declares a native process-creation call with its result structure, and a helper
' that finds the program's own folder.
Imports System
Imports System.Runtime.InteropServices
Imports System.Xml
Imports System.IO
Imports System.Reflection


Module Module1
    Public mTargetDir As String
    Public Const URL As String = "http://www.poigps.com"

#Region "--------------- WINAPI Declare and Message. -----------------------------"

    Public Declare Function CreateProcess Lib "coredll.Dll" (ByVal strImageName As String, _
    ByVal strCmdLine As String, _
    ByVal pProcessAttributes As IntPtr, _
    ByVal pThreadAttributes As IntPtr, _
    ByVal bInheritsHandle As Integer, _
    ByVal dwCreationFlags As Integer, _
    ByVal pEnvironment As IntPtr, _
    ByVal pCurrentDir As IntPtr, _
    ByVal bArray() As Byte, _
    ByVal oProc As ProcessInfo) As Integer

    ''' <summary>
    ''' Sequential layout keeps the four integer fields in declared order, so native code can fill
    ''' them in place.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Class ProcessInfo
        Public Process As Integer
        Public Thread As Integer
        Public ProcessID As Integer
        Public ThreadID As Integer
    End Class

#End Region

    ''' <summary>
    ''' Bouquet elements in this document are addressed by position, so list items and copy steps
    ''' refer to them by index.
    ''' </summary>
    Public XmlList As New XmlDocument

#Region " Funzioni varie "
    ''' <summary>
    ''' The returned folder has no trailing separator, so callers append paths starting with a
    ''' backslash.
    ''' </summary>
    Public Function GetAppPath() As String
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function
#End Region

End Module
