' Reads and writes INI file values through the kernel32 profile-string functions, returning them
' as strings, integers or booleans. The string reader sReadINI does the only read call, and the
' integer and boolean readers build on its result. Likewise, only the string overload of bWriteIni
' calls the write function, and the integer and boolean overloads turn their value into text and
' pass it on. Booleans are stored as "1" and "0", the same two values bReadINI maps back. The
' class keeps no state between calls.
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Public Class INI
	''' <summary>
	''' The value is written into the string passed as lpReturnedString, so sReadINI passes a
	''' pre-sized buffer and reads the result back out of it.
	''' </summary>
	<DllImport("kernel32", EntryPoint:="GetPrivateProfileString", CharSet:=CharSet.Auto, SetLastError:=True)> _
	Private Shared Function GetPrivateProfileString(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpApplicationName As String, _
			<MarshalAs(UnmanagedType.LPTStr)> ByVal lpKeyName As String, _
			<MarshalAs(UnmanagedType.LPTStr)> ByVal lpDefault As String, _
			<MarshalAs(UnmanagedType.LPWStr)> ByVal lpReturnedString As String, _
			ByVal nSize As Integer, _
			<MarshalAs(UnmanagedType.LPTStr)> ByVal lpFileName As String) As Integer
	End Function

	''' <summary>
	''' Returns 0 on failure, which the string overload of bWriteIni turns into False.
	''' </summary>
	<DllImport("kernel32", EntryPoint:="WritePrivateProfileString", CharSet:=CharSet.Auto, SetLastError:=True)> _
	Private Shared Function WritePrivateProfileString(<MarshalAs(UnmanagedType.LPTStr)> ByVal lpApplicationName As String, _
			<MarshalAs(UnmanagedType.LPTStr)> ByVal lpKeyName As String, _
			<MarshalAs(UnmanagedType.LPTStr)> ByVal lpString As String, _
			<MarshalAs(UnmanagedType.LPTStr)> ByVal lpFileName As String) As Integer
	End Function

	''' <summary>
	''' Stored values longer than the 255-character buffer come back cut short.
	''' </summary>
	Public Shared Function sReadINI(ByVal section As String, ByVal key As String, _
									  ByVal fileName As String, Optional ByVal strDefault As String = "") As String
		''' <summary>INIファイルから文字列を読み込む</summary>
		''' <param name="section">読み込むセクションを指定</param>
		''' <param name="key">読み込むキーを指定</param>
		''' <param name="fileName">INIファイルのファイル名を指定</param>
		''' <param name="strDefault">キー値がない場合に返される初期化文字列</param>
		''' <returns>キーの格納されている文字列を返す。なければstrDefaultの値を返す。</returns>
		''' <remarks>GetPrivateProfileStringをラップしています。</remarks>
		'格納されている文字列を格納するための変数を用意
		Dim sBuffer As String = Space(255)

		' INIファイルからデータを取得する
		GetPrivateProfileString(section, key, strDefault, sBuffer, sBuffer.Length, fileName)

		'先頭から\0までを返す
		sBuffer = Left(sBuffer, InStr(1, sBuffer, vbNullChar) - 1)

		' Example: a stored "abc" leaves "abc" then a null in the buffer, so InStr gives 4 and
		' Left keeps 3 characters, "abc".
		Return sBuffer

	End Function

	Public Shared Function iReadINI(ByVal section As String, ByVal key As String, _
			   ByVal fileName As String, Optional ByVal intDefault As Integer = 0) As Integer
		''' <summary>INIファイルから数値を読み込む</summary>
		''' <param name="section">読み込むセクションを指定</param>
		''' <param name="key">読み込むキーを指定</param>
		''' <param name="fileName">INIファイルのファイル名を指定</param>
		''' <param name="intDefault">キー値がない場合に返される初期値</param>
		''' <returns>キーの格納されている値を返す。なければintDefaultの値を返す</returns>
		''' <remarks>GetPrivateProfileStringをラップしています。</remarks>
		'戻り値のバッファ
		Dim intValue As Integer = 0

		' An empty default is passed so that a missing key yields "", which fails IsNumeric and
		' falls back to intDefault.
		Dim buf As String = ""

		'INIファイルからデータを取得する
		buf = sReadINI(section, key, fileName, "")

		'数値に変換できれば変換して返す
		If IsNumeric(buf) = False Then
			' Turning the default back into text lets one CInt below handle both a good value and
			' the fallback; for example, "abc" or a missing key gives CStr(intDefault).
			buf = CStr(intDefault)
		End If

		' IsNumeric accepts text that CInt cannot take unchanged. "2.5" becomes 2 by banker's
		' rounding, and "3000000000" passes the check but is out of range, so gives intDefault.
		Try
			intValue = CInt(buf)
		Catch ex As OverflowException
			intValue = intDefault
		End Try

		Return intValue

	End Function

	''' <summary>
	''' Only an exact "0" or "1" after trimming is recognised, so "true", "yes" or "2" all give
	''' bolDefault.
	''' </summary>
	Public Shared Function bReadINI(ByVal section As String, ByVal key As String, _
			 ByVal fileName As String, Optional ByVal bolDefault As Boolean = False) As Boolean
		''' <summary>INIファイルからブール型データを読み込み</summary>
		''' <param name="section">読み込むセクションを指定</param>
		''' <param name="key">読み込むキーを指定</param>
		''' <param name="fileName">INIファイルのファイル名を指定</param>
		''' <param name="bolDefault">キー値がない場合に返される初期値</param>
		''' <returns>キーの格納されている値を返す。または初期値を返す。</returns>
		'INIファイルの値に応じてTrue/False/初期値を返す
		Select Case Trim(sReadINI(section, key, fileName, ""))
			Case "0"
				Return False
			Case "1"
				Return True
			Case Else
				Return bolDefault

		End Select

	End Function

	''' <summary>
	''' Any exception raised by the API call is also reported as False rather than thrown.
	''' </summary>
	Public Shared Function bWriteIni(ByVal strSection As String, ByVal strKey As String, ByVal strValue As String, ByVal strFile As String) As Boolean
		''' <summary>INIファイルにデータを書き込み</summary>
		''' <param name="strSection">データを書き込むセクション</param>
		''' <param name="strKey">データを書き込むキー</param>
		''' <param name="strValue">データを書き込む値</param>
		''' <param name="strFile">対象のiniファイル</param>
		''' <returns>(成功→true 失敗→false)</returns>
		''' <remarks>WritePrivateProfileStringをラップしています。</remarks>
		Try
			'書き込み
			Dim retval As Integer = WritePrivateProfileString(strSection, strKey, strValue, strFile)

			'失敗していたらfalse
			If retval = 0 Then
				Return False
			End If
		Catch ex As Exception
			Return False
		End Try

		Return True

	End Function

	''' <summary>
	''' For example, -5 is stored as "-5", which iReadINI reads back as -5.
	''' </summary>
	Public Shared Function bWriteIni(ByVal strSection As String, ByVal strKey As String, ByVal intValue As Integer, ByVal strFile As String) As Boolean
		''' <summary>INIファイルに数値を書き込む</summary>
		''' <param name="strSection">データを書き込むセクション</param>
		''' <param name="strKey">データを書き込むキー</param>
		''' <param name="intValue">データを書き込む値</param>
		''' <param name="strFile">対象のiniファイル</param>
		''' <returns>(成功→true 失敗→false)</returns>
		''' <remarks>WritePrivateProfileStringをラップしています。</remarks>
		Dim strValue As String = CStr(intValue)

		bWriteIni = bWriteIni(strSection, strKey, strValue, strFile)

	End Function

	''' <summary>
	''' The value is written as "1" or "0" because bReadINI recognises only those two values.
	''' </summary>
	Public Shared Function bWriteIni(ByVal strSection As String, ByVal strKey As String, ByVal bolValue As Boolean, ByVal strFile As String) As Boolean
		''' <summary>INIファイルにブール値を書き込む</summary>
		''' <param name="strSection">データを書き込むセクション</param>
		''' <param name="strKey">データを書き込むキー</param>
		''' <param name="bolValue">データを書き込む値</param>
		''' <param name="strFile">対象のiniファイル</param>
		''' <returns>(成功→true 失敗→false)</returns>
		''' <remarks>WritePrivateProfileStringをラップしています。</remarks>
		If bolValue = True Then
			bWriteIni = bWriteIni(strSection, strKey, "1", strFile)
		Else
			bWriteIni = bWriteIni(strSection, strKey, "0", strFile)

		End If

	End Function

End Class
