Imports System.IO

''' <summary>
''' What frmMain and the other forms share: the machine key, the session's Run Once flag, the log
''' and the folder check.
''' </summary>
Module Globals
    ''' <summary>
    ''' The machine key, set by frmMain.GetKey; every Simple3Des is built from it.
    ''' </summary>
    Public Key As String
    ''' <summary>
    ''' Run Once for this session: loaded from My.Settings.RunOnce at start, toggled by the
    ''' status-strip menu.
    ''' </summary>
    Public RunOnce As Boolean

    ''' <summary>
    ''' The program's log file, beside the program; Tools > Upload Log File to Renvetec sends it.
    ''' </summary>
    Public ReadOnly Property LogFile As String
        Get
            Return Path.Combine(My.Application.Info.DirectoryPath, "TalviNex.log")
        End Get
    End Property

    ''' <summary>
    ''' Appends one line to the log file: time, procedure, type, message and the files, tab
    ''' separated.
    ''' </summary>
    Public Sub Log(ByVal Procedure As String, ByVal Type As EventLogEntryType, ByVal Msg As String, Optional ByVal SrcFile As String = "", Optional ByVal DstFile As String = "")
        File.AppendAllText(LogFile, String.Join(vbTab, Now.ToString("yyyy-MM-dd HH:mm:ss"), Procedure, Type.ToString, Msg, SrcFile, DstFile) & Environment.NewLine)
    End Sub

    ''' <summary>
    ''' True when the folder is there to use.
    ''' </summary>
    Public Function ValidateFolder(ByVal Path As String) As Boolean
        Return Directory.Exists(Path)
    End Function
End Module
