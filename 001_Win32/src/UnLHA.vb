Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.IO

''' <summary>
''' Shared wrappers that drive UNLHA32.DLL through command-line strings. Every failure surfaces as
''' ApplicationException.
''' </summary>
Public Class UnLHA

    <DllImport("unlha32")> _
    Private Shared Function UnlhaGetVersion() As UInt16
    End Function

    <DllImport("unlha32")> _
    Private Shared Function UnlhaGetRunning() As Boolean
    End Function

    <DllImport("unlha32")> _
     Private Shared Function UnlhaCheckArchive(ByVal szFileName As String, _
       ByVal iMode As Integer) As Boolean
    End Function

    <DllImport("unlha32")> _
    Private Shared Function Unlha(ByVal hwnd As Integer, _
     ByVal szCmdLine As String, _
     ByVal szOutput As String, _
     ByVal dwSize As Integer) As Integer
    End Function

    ' Returns the version number of the DLL.
    ' 0x100 is version 1.00.

    ' Returns TRUE if some other program is currently
    ' using the DLL.

    ' Returns TRUE if szFileName is in a supported
    ' file format.

    ' This function initiates an UNLHA command to
    ' the DLL. Note that UNLHA_HANDLE is defined in
    ' UNLHA32.DEF as 0; this must be passed as the
    ' first parameter of every Unlha call.
    '
    ' You specify the command you want to perform in
    ' szCmdLine, and Unlha will use it as the command
    ' line.
    '
    ' As in normal console programs, szCmdLine should
    ' _NOT_ include the program name; i.e., if you want
    ' the DLL to list the contents of test.lzh, don't
    ' use this:
    '
    '   wsprintf(szCmdLine, "UNLHA l test.lzh");
    '
    ' Instead, just pass the "l test.lzh"  string.
    '
    ' Output data from the UNLHA command will be placed
    ' in szOut, up to a maximum of dwSize bytes. How-
    ' ever, due to a design flaw in UNLHA32.DLL, you
    ' MUST specify a buffer size, even if that buffer
    ' will be empty for the command you are executing.
    '
    ' Buffer sizes can be almost anything you like.
    ' Remember that szOut is just where UNLHA will
    ' place the data it sends back to you; if you send
    ' a string argument (such as the filename for the
    ' d(decompress) command, it will change. However,
    ' this doesn't mean you can put a smaller buffer
    ' than you have to in szOut. But remember that if
    ' szOut is too small to hold the data UNLHA is
    ' returning, it will _NOT_ write past the end of
    ' the buffer.
    
    Private Shared Function IsUnlhaReady() As Boolean
        ' This returns True or throws; it never returns False.
        ' The version is discarded. The call only proves the DLL can be loaded, since a missing
        ' DLL makes the call itself throw.
        Try
            'DLLが存在するか？
            UnlhaGetVersion()
        Catch ex As Exception
            Throw New ApplicationException("Unlha32.dllがインストールされていません")
        End Try
        If UnlhaGetRunning() Then
            'DLLが組み込み可能状態か？
            Throw New ApplicationException("DLLが動作中")
        End If
        Return True
    End Function

    Private Shared Function QuotePath(ByVal strPath As String) As String
        '''<summary>ダブルクォーテーションにくくる</summary>
        Dim strQuoted As String = strPath
        ' Spaces separate arguments on the command line, so a path containing one is quoted. A
        ' path whose only space is its first character is left unquoted.
        If strPath.IndexOf(" "c) > 0 Then
            strQuoted = """" & strPath & """"
        End If
        Return strQuoted
    End Function

    Public Shared Sub LhaExtractArchive(ByVal archiveFile As String, ByVal extractDir As String)
        ' lzhファイルを展開
        If File.Exists(archiveFile) = False Then
            Throw New ApplicationException("ファイルが見つかりません")
        End If

        If IsUnlhaReady() = False Then
            Return
        End If

        ' The archive is checked by its raw path, before quoting, because this call takes a file
        ' name rather than a command line.
        If UnlhaCheckArchive(archiveFile, 0) = False Then
            Throw New ApplicationException("対応書庫ではありません")
        End If

        archiveFile = QuotePath(archiveFile)

        ' The separator is added before quoting so it lands inside the quotes, e.g. C:\My Dir
        ' becomes "C:\My Dir\".
        If extractDir.EndsWith("\") = False Then
            extractDir += "\"
        End If
        extractDir = QuotePath(extractDir)

        ' With quoting the command reads x "C:\a b.lzh" "C:\My Dir\" *. Any nonzero status is
        ' treated as failure.
        Dim sts As Integer = Unlha(0, String.Format("x {0} {1} *", archiveFile, extractDir), Nothing, 0)
        If sts <> 0 Then
            Throw New ApplicationException("書庫の展開に失敗しました")
        End If
    End Sub

    ''' <summary>
    ''' Unlike extraction, no file is checked for existence here, so a missing source shows up only
    ''' through the archiver's status.
    ''' </summary>
    Public Shared Sub LhaCompressArchive(ByVal strArchiveFile As String, ByVal strSourceFile As String)
        ' ソースファイルからlzhファイルを生成。
        ' 環境チェック
        If IsUnlhaReady() = False Then
            Return
        End If

        strArchiveFile = QuotePath(strArchiveFile)
        strSourceFile = QuotePath(strSourceFile)

        Dim sts As Integer = Unlha(0, "a " + strArchiveFile + " -d1 " + strSourceFile, Nothing, 0)
        If sts <> 0 Then
            Throw New ApplicationException("圧縮に失敗しました")
        End If

    End Sub
End Class
