Imports System.Windows.Forms

''' <summary>
''' Klasse Tools mit verschiedenen Hilfsfunktionen und Methoden
''' </summary>
Public Class Tools

#Region "Public Constants"

	''' <summary>
	''' Parameter für MessageBox-Optionen
	''' </summary>
	Public Enum MsgBoxQuestionID
		''' <summary>
		''' Ja, Nein
		''' </summary>
		YesNo = 1
		''' <summary>
		''' Ja, Nein, Abbrechen
		''' </summary>
		YesNoCancel
	End Enum


#End Region

	''' <summary>
	''' Private constructor: only shared members are meant to be used.
	''' </summary>
	Private Sub New()
	End Sub

	''' <summary>
	''' Bestimmt die Form, in der sich ein Control befindet.
	''' </summary>
	''' <param name="pControl">Das Control, von dem die Form ermittelt werden soll.</param>
	''' <returns>Gibt die Form des Controls zurück, oder NUll, wenn sich das Control nicht in einer Form befindet.</returns>
	Public Shared Function GetForm(ByVal pControl As Control) As Form
		' Walks up the Parent chain and returns the first Form found, so the innermost form wins.
		' Returns Nothing if the input is Nothing or no form is found.
		Dim ctl As Control

		ctl = pControl
		While Not ctl Is Nothing
			If TypeOf ctl Is Form Then
				Return ctl
			End If
			ctl = ctl.Parent
		End While
		Return Nothing
	End Function

	''' <summary>
	''' MessageBox für Benutzerfragen
	''' </summary>
	''' <param name="pstrText">Text</param>
	<Obsolete("Stattdessen ist MessageBox die Methode MessageBox.Show des .NET Frameworks zu verwenden.")>
	Public Shared Function MsgBoxQuestion(ByVal pstrText As String) As MsgBoxResult
		Return Tools.MsgBoxQuestion(pstrText, MsgBoxQuestionID.YesNo)
	End Function


	''' <summary>
	''' MessageBox für Benutzerfragen
	''' </summary>
	''' <param name="pstrText">MessageBoxText</param>
	''' <param name="pOption">Anzeigeoptionen</param>
	<Obsolete("Stattdessen ist MessageBox die Methode MessageBox.Show des .NET Frameworks zu verwenden.")>
	Public Shared Function MsgBoxQuestion(ByVal pstrText As String, ByVal pOption As MsgBoxQuestionID) As MsgBoxResult
		Select Case pOption
			Case MsgBoxQuestionID.YesNo
				' The caption is the product name, and the MsgBoxResult is passed back unchanged.
				Return MsgBox(pstrText, vbQuestion + vbYesNo, Nova.Tools.GetExeVersion.ProductName)
			Case MsgBoxQuestionID.YesNoCancel
				Return MsgBox(pstrText, vbQuestion + vbYesNoCancel, Nova.Tools.GetExeVersion.ProductName)
		End Select
	End Function

	''' <summary>
	''' Prüft, ob die eingegebene Zeichenfolge als Dezimalzahl interpretiert werden kann.<br/>
	''' Wird als Eingabeüberprüfung im KeyPress Ereignis verwendet
	''' </summary>
	''' <param name="sender">Das sendende Objekt</param>
	''' <param name="e">Die Ereignisargumente</param>
	''' <param name="nMaxLen">Maximallänge der Zeichenfolge</param>
	''' <param name="nKommaPos">Anzahl maximal erlaubter Nachkommastellen</param>
	''' <returns>Wahr, wenn die Eingabe als Dezimalzahl ausgewertet werden kann, ansonsten falsch</returns>
	<Obsolete("Es sind entweder die Extension IsValidDecimalNumber auf() der Textbox, oder die Nova.Tools.IsValidDecimalNumber() zu verwenden. Vorsicht: Die neue Funktion verhält sich etwas anders. MaxLen wurde durch eine Obergrenze ersetzt.")>
	Public Shared Function Check4DezimalZahl(ByVal sender As Object, ByVal e As KeyPressEventArgs, ByVal nMaxLen As Integer, ByVal nKommaPos As Integer) As Boolean

		Dim strBeforeKey As String
		Dim strAfterKey As String
		Dim strComma As String
		Dim nSelectionStart As Integer
		Dim nSelectionLength As Integer
		Dim bSign As Boolean = False
		Dim strText As String
		Dim nLen As Integer

		Try
			' Only a TextBox sender is checked; any other sender rejects the key.
			If TypeOf sender Is TextBox Then
				strText = CType(sender, TextBox).Text
				nSelectionStart = CType(sender, TextBox).SelectionStart
				nSelectionLength = CType(sender, TextBox).SelectionLength
			Else
				Return False
			End If

			'Dezimaltrennzeichen bestimmen
			strComma = System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator

			' Control characters below 32, such as backspace, skip all checks and are accepted.
			If Asc(e.KeyChar) > 31 Then

				' When no decimals are allowed, the first character of the current separator is
				' refused outright.
				If nKommaPos = 0 And Asc(e.KeyChar) = Asc(strComma) Then
					Return False
				End If

				strText = Trim(strText)

				If nSelectionStart > 0 Then
					' Builds the text as it would read after the key: the part before the caret,
					' the key, then the part after the selection. With "12.5", caret at 2 and key
					' 3, the result is "123.5".
					strBeforeKey = Mid(strText, 1, nSelectionStart)
				Else
					strBeforeKey = ""
				End If

				strBeforeKey = strBeforeKey & e.KeyChar

				strAfterKey = Right(strText, Len(strText) - nSelectionStart - nSelectionLength)
				strBeforeKey = strBeforeKey & strAfterKey

				' A sign already standing before the caret is not counted and may not be typed again.
				If nSelectionStart > 0 AndAlso (strBeforeKey.Substring(0, 1) = "-" Or strBeforeKey.Substring(0, 1) = "+") Then
					bSign = True
				End If

				' Only +, -, digits and the current decimal separator get past this point.
				Select Case Asc(e.KeyChar)
					Case 43, 45    '+ oder - Zeichen
						If bSign = False Then
							GoTo LengthCheck
						Else
							Return False
						End If
					Case 48, 49, 50, 51, 52, 53, 54, 55, 56, 57, Asc(strComma)
						'Nur Ziffern zulassen
					Case Else
						Return False
				End Select
LengthCheck:
				'3-stellige Zahl
				'<Max>n<.><m>
				If bSign Then
					nLen = strBeforeKey.Length - 1
				Else
					nLen = strBeforeKey.Length
				End If

				' The whole candidate text, separator included, may not be longer than nMaxLen.
				If nLen > nMaxLen Then
					Return False
				End If

				' Until a separator is typed, room must remain for it and all decimals. With
				' nMaxLen 6 and 2 decimals, at most 3 integer digits fit (3 + 1 + 2 = 6).
				If InStr(strBeforeKey, strComma) = 0 Then
					If nMaxLen < strBeforeKey.Length + CInt(IIf(nKommaPos = 0, 0, 1)) + nKommaPos Then
						Return False
					End If
				End If

				If strBeforeKey <> "-" AndAlso strBeforeKey <> "+" Then
					' Final parse with the current culture. A lone sign is let through so typing
					' can start with it.
					Dim decTest As Double = Convert.ToDouble(strBeforeKey)
				End If

			End If

			Return True
		Catch
			' Any exception, for example a failed parse, rejects the key.
			Return False
		End Try


	End Function


#Region "Dateien"

	''' <summary>
	''' SHGetFileInfo API
	''' </summary>
	Private Declare Function SHGetFileInfo Lib "shell32.dll" Alias "SHGetFileInfo" (ByVal pszPath As String, ByVal dwFileAttributes As Integer, ByRef psfi As ShellFileInfoType, ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As IntPtr
	Private Declare Function DestroyIcon Lib "user32.dll" Alias "DestroyIcon" (ByVal hIcon As IntPtr) As Long

	''' <summary>
	''' SHGetFileInfo Type
	''' </summary>
	Private Structure ShellFileInfoType
		Dim hIcon As IntPtr ' : icon
		Dim iIcon As Integer ' : icon index
		Dim dwAttributes As Integer ' : SFGAO_ flags
		''' <summary>
		''' Fixed-length buffers of 260 and 80 characters match the native SHFILEINFO layout, so
		''' Marshal.SizeOf gives the size the API expects.
		''' </summary>
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String   ' : display name (or path)
		<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String        ' : type name
	End Structure

	''' <summary>
	''' SHGetFileInfo Flag1
	''' </summary>
	Const SHGFI_USEFILEATTRIBUTES As Integer = &H10
	Const FILE_ATTRIBUTE_NORMAL As Integer = &H80
	Const SHGFI_ICON As Integer = &H100
	Const SHGFI_SMALLICON As Integer = &H1
	Const SHGFI_LARGEICON As Integer = &H0

	''' <summary>
	''' Gibt den Icon Handle zur angegebenen Datei, Ordner oder Laufwerk zurück
	''' </summary>
	Private Shared Function GetAssocIconHandle(ByVal FileOrDirectoryOrDrive As String, Optional ByVal Size As Nova.Tools.IconSize = Nova.Tools.IconSize.Small) As IntPtr
		Dim fi As ShellFileInfoType

		Try
			fi.szDisplayName = New String(Chr(0), 260)
			fi.szTypeName = New String(Chr(0), 80)
			' The IconSize value is OR-ed straight into the SHGFI flags together with SHGFI_ICON.
			SHGetFileInfo(FileOrDirectoryOrDrive, FILE_ATTRIBUTE_NORMAL, fi, Runtime.InteropServices.Marshal.SizeOf(fi), SHGFI_ICON Or Size)

			Dim intpIcon As IntPtr = fi.hIcon
			' Returning Nothing from an IntPtr function yields IntPtr.Zero, so callers must test
			' for Zero.
			If intpIcon.ToInt32 = 0 Then
				Return Nothing
			Else
				Return intpIcon
			End If

		Catch ex As Exception
			' Source is overwritten to name this helper, and Throw keeps the original stack trace.
			ex.Source = "NOVA.Tools.GetAssocIconHandle"
			Throw
		End Try
	End Function

	''' <summary>
	''' Gibt den Icon zur angegebenen Datei, Ordner oder Laufwerk als System.Drawing.Icon zurück
	''' </summary>
	Public Shared Function GetAssocIcon(ByVal FileOrDirectoryOrDrive As String, Optional ByVal Size As Nova.Tools.IconSize = Nova.Tools.IconSize.Small) As System.Drawing.Icon
		Dim Handle As IntPtr
		Try
			Handle = GetAssocIconHandle(FileOrDirectoryOrDrive, Size)
			' The returned Icon is a copy, so Finally can destroy the shell handle.
			Return CType(System.Drawing.Icon.FromHandle(Handle).Clone(), System.Drawing.Icon)
		Catch ex As Exception
			ex.Source = "NOVA.Tools.GetAssocIcon"
			Throw
		Finally
			DestroyIcon(Handle)
		End Try
	End Function

	''' <summary>
	''' Gibt den Icon zur angegebenen Datei, Ordner oder Laufwerk als System.Drawing.Bitmap zurück
	''' </summary>
	Public Shared Function GetAssocIconBitmap(ByVal FileOrDirectoryOrDrive As String, Optional ByVal Size As Nova.Tools.IconSize = Nova.Tools.IconSize.Small) As System.Drawing.Bitmap
		Dim Handle As IntPtr
		Try
			Handle = GetAssocIconHandle(FileOrDirectoryOrDrive, Size)
			' FromHicon builds a bitmap that does not need the handle afterwards, so Finally can
			' destroy it even after a failure.
			Return System.Drawing.Bitmap.FromHicon(Handle)
		Catch ex As Exception
			ex.Source = "NOVA.Tools.GetAssocIcon"
			Throw
		Finally
			DestroyIcon(Handle)
		End Try
	End Function

#End Region


End Class
