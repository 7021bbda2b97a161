#Region "Imports"

Imports System
Imports System.IO
Imports System.Reflection
Imports System.Diagnostics.FileVersionInfo
Imports System.Windows.Forms.SystemInformation
Imports System.Threading

#End Region

Public Class ProgramInfo : Inherits System.Windows.Forms.UserControl

#Region "Windows Form Designer generated code "

	Public Sub New()
		MyBase.New()

		'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
		InitializeComponent()
		' Lets the control accept a transparent BackColor.
		SetStyle(ControlStyles.SupportsTransparentBackColor, True)

		'Fügen Sie eine Initialisierung nach dem InitializeComponent()-Aufruf hinzu.
		LoadInfo()

	End Sub

#End Region

#Region "Private methods"

	Private Sub LoadInfo()
		Dim VersionInfo As FileVersionInfo
		Dim myAssembly As [Assembly] = [Assembly].GetEntryAssembly()
		' GetEntryAssembly returns Nothing when there is no managed entry point, so the assembly
		' holding this code is used instead.
		If myAssembly Is Nothing Then 'If Console.Net
			myAssembly = [Assembly].GetExecutingAssembly
		End If
		VersionInfo = Nova.Tools.GetExeVersion()
		picIcon.Image = Tools.GetAssocIconBitmap(VersionInfo.FileName, Nova.Tools.IconSize.Small)
		lblInfo1.Text = VersionInfo.FileDescription
        lblComments.Text = VersionInfo.Comments
        lblVersion.Text = VersionInfo.ProductVersion
        ' The DateTime is converted implicitly to text in the current culture's format.
        lblLastWrite.Text = File.GetLastWriteTime(myAssembly.Location)
		lblCopyright.Text = "Copyright © " + VersionInfo.LegalCopyright
		' Shows "user / domain" except on Win32Windows systems, where only the user name is shown.
		If Environment.OSVersion.Platform = PlatformID.Win32Windows Then
			lblUser.Text = Environment.UserName
		Else
			lblUser.Text = Environment.UserName & " / " & Environment.UserDomainName
		End If
		lblComputer.Text = Environment.MachineName
        VersionInfo = Nothing
        '-------------------------------------------------------------------
        '                        Text anpassen
        '-------------------------------------------------------------------
        Select Case Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName.ToUpper
            ' The ISO code was upper-cased, so "de" also matches here; any language not listed
            ' falls through to the English captions.
            Case "DE"
                lblVersionLabel.Text = "Version:"
                lblUserLabel.Text = "Benutzer:"
                lblComputerLabel.Text = "Rechner:"
            Case "EN"
                lblVersionLabel.Text = "Version:"
                lblUserLabel.Text = "User:"
                lblComputerLabel.Text = "Computer:"
            Case "FR"
                lblVersionLabel.Text = "Version:"
                lblUserLabel.Text = "Utilisateur:"
                lblComputerLabel.Text = "Ordinateur:"
            Case "ES"
                lblVersionLabel.Text = "Versión:"
                lblUserLabel.Text = "Usuario:"
                lblComputerLabel.Text = "Computadora:"
            Case "IT"
                lblVersionLabel.Text = "Versione:"
                lblUserLabel.Text = "Utente:"
                lblComputerLabel.Text = "Calcolatore:"
            Case Else
                lblVersionLabel.Text = "Version:"
                lblUserLabel.Text = "User:"
                lblComputerLabel.Text = "Computer:"
        End Select
    End Sub
#End Region

End Class
