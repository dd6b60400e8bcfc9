' Adds to the main form a Boolean flag field and an import of the ANSI form of the Windows
' GetUserName function.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Private OKtoChangeMon As Boolean

#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' The caller must pre-fill lpBuffer with enough characters and pass that length in nsize; a
    ''' nonzero return means success.
    ''' </summary>
    Public Declare Function GetUserName Lib "advapi32.dll" Alias _
       "GetUserNameA" (ByVal lpBuffer As String, ByRef nsize As Integer) As Integer

#End Region 
End Class
