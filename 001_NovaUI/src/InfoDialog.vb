' An about box that, on load, fills its labels with details of the running executable, the current
' user and machine, and the core library's version, then sets the field captions in one of five
' languages. The CustomPart property carries an optional extra line of text, and setting it shows
' or hides that line's caption and value labels together. When the process has no entry assembly,
' Load fills nothing and all labels keep their designer text.
#Region "Imports"

Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Nova.Utility

#End Region

' --- InfoDialog ----------------------------------------------------------------------------------------

Public Class InfoDialog
    Inherits BaseDialog

#Region " Variables "
    ''' <summary>
    ''' Backing field for CustomPart; it is mirrored into lblCustomPart.Text on every set.
    ''' </summary>
    Private mstrCustomPart As String
#End Region

#Region " Properties "
    Public Property CustomPart() As String
        Get
            Return mstrCustomPart
        End Get
        Set(ByVal Value As String)
            mstrCustomPart = Value
            ' Visibility depends on the length of the N2Str result, so the caption and the value
            ' always appear or hide as a pair.
            If N2Str(mstrCustomPart).Length > 0 Then
                lblCustomPartLabel.Visible = True
                lblCustomPart.Visible = True
            Else
                lblCustomPartLabel.Visible = False
                lblCustomPart.Visible = False
            End If
            ' The text is assigned even when the labels are hidden.
            lblCustomPart.Text = mstrCustomPart
        End Set
    End Property
#End Region

#Region " Methods & Events "
    Private Sub InfoDialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim objExeAssembly As [Assembly]
        Dim objVersion As FileVersionInfo
        Dim strLanguage As String
        objExeAssembly = [Assembly].GetEntryAssembly()
        If objExeAssembly IsNot Nothing Then
            objVersion = GetExeVersion()
            picIcon.Image = Tools.GetAssocIconBitmap(objVersion.FileName, IconSize.Normal)
            lblInfo1.Text = objVersion.FileDescription
            lblComments.Text = objVersion.Comments
            lblVersion.Text = objVersion.ProductVersion
            lblLastWrite.Text = CStr(File.GetLastWriteTime(objExeAssembly.Location))
            lblCopyright.Text = "Copyright © " & objVersion.LegalCopyright
            If Environment.OSVersion.Platform = PlatformID.Win32Windows Then
                lblUser.Text = Environment.UserName
            Else
                If N2Str(Environment.UserDomainName).Length > 0 Then
                    lblUser.Text = Environment.UserDomainName & "\" & Environment.UserName
                Else
                    lblUser.Text = Environment.UserName
                End If
            End If
            lblComputer.Text = Environment.MachineName

            ' Scans the loaded assemblies for mscorlib and shows its file version, stopping at the
            ' first match. If none is found, the label keeps its designer text.
            For Each objAssembly As [Assembly] In AppDomain.CurrentDomain.GetAssemblies
                If objAssembly.GetName.Name = "mscorlib" Then
                    lblDOTNetVersion.Text = Reflector.Version(objAssembly).FileVersion
                    Exit For
                End If
            Next

            objVersion = Nothing

            ' Only the two-letter language code counts, upper-cased, so "de-AT" and "de-CH" both
            ' give "DE" and take the German captions.
            strLanguage = Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName.ToUpper
            Select Case strLanguage
                Case "DE"
                    lblVersionLabel.Text = "Version:"
                    lblUserLabel.Text = "Benutzer:"
                    lblComputerLabel.Text = "Rechner:"
                    lblCustomPartLabel.Text = "weitere Informationen:"
                    lblDOTNetVersionLab.Text = ".NET Version:"
                Case "EN"
                    lblVersionLabel.Text = "Version:"
                    lblUserLabel.Text = "User:"
                    lblComputerLabel.Text = "Computer:"
                    lblCustomPartLabel.Text = "further information:"
                    lblDOTNetVersionLab.Text = ".NET Version:"
                Case "FR"
                    lblVersionLabel.Text = "Version:"
                    lblUserLabel.Text = "Utilisateur:"
                    lblComputerLabel.Text = "Ordinateur:"
                    lblCustomPartLabel.Text = "d’autres informations"
                    lblDOTNetVersionLab.Text = ".NET Version:"
                Case "ES"
                    lblVersionLabel.Text = "Versión:"
                    lblUserLabel.Text = "Usuario:"
                    lblComputerLabel.Text = "Computadora:"
                    lblCustomPartLabel.Text = "información adicional"
                    lblDOTNetVersionLab.Text = ".NET Versión:"
                Case "IT"
                    lblVersionLabel.Text = "Versione:"
                    lblUserLabel.Text = "Utente:"
                    lblComputerLabel.Text = "Calcolatore:"
                    lblCustomPartLabel.Text = "ulteriori informazioni"
                    lblDOTNetVersionLab.Text = ".NET Versione:"
                ' Any language other than these five gets the English captions.
                Case Else
                    lblVersionLabel.Text = "Version:"
                    lblUserLabel.Text = "User:"
                    lblComputerLabel.Text = "Computer:"
                    lblCustomPartLabel.Text = "further information:"
                    lblDOTNetVersionLab.Text = ".NET Version:"
            End Select
        End If
    End Sub

#End Region
End Class
