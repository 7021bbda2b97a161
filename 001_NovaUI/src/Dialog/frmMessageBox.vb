' Shows a configurable message dialog. Each of Title, Message, Buttons, MessageStyle and TextStyle
' stores its value and then calls SetForm, which rebuilds the caption, text control, visible
' buttons and icon from all stored values together; Load runs SetForm once more. Button clicks set
' DialogResult and close, closing without a result yields Cancel, and edits in the text box flow
' back into Message.
Imports System
Imports System.Windows.Forms

Namespace Dialog
Public Class frmMessageBox

  ''' <summary>
  ''' TextBox shows the message read-only, TextBoxEdit lets the user change it, and Label shows it
  ''' in a label; SetForm throws for any other number cast to this type.
  ''' </summary>
  Public Enum TextStyleID As Integer
    TextBox = 1
    Label = 2
    TextBoxEdit = 3
  End Enum

  ''' <summary>
  ''' Defaults used when the caller sets nothing: product name as caption, OK button only,
  ''' information icon, read-only text box.
  ''' </summary>
  Dim mstrTitle As String = System.Windows.Forms.Application.ProductName
  Dim mstrMessage As String
  Dim mTextStyle As TextStyleID = TextStyleID.TextBox
  Dim mButtons As MsgBoxStyle = MsgBoxStyle.OkOnly

  Dim mMessageStyle As MsgBoxStyle = MsgBoxStyle.Information

  Public Property Title() As String
    Get
      Title = mstrTitle
    End Get

    Set(ByVal Value As String)
      mstrTitle = Value
      SetForm()
    End Set
  End Property

  Public Property Message() As String
    Get
      Message = mstrMessage
    End Get

    Set(ByVal Value As String)
      mstrMessage = Value
      SetForm()
    End Set
  End Property

  Public Property Buttons() As MsgBoxStyle
    Get
      Buttons = mButtons
    End Get

    Set(ByVal Value As MsgBoxStyle)
      ' Matching cases do nothing and Case Else throws before storing. The comparison is exact, so
      ' a combined value such as YesNo Or Question (4 + 32 = 36) is rejected.
      Select Case Value
        Case MsgBoxStyle.OkOnly
        Case MsgBoxStyle.OkCancel
        Case MsgBoxStyle.YesNo
        Case MsgBoxStyle.YesNoCancel
        Case Else
          Throw New Exception("Folgende MsgBoxStyles sind realisiert:" &
                              "OkOnly, YesNo, YesNoCancel")
      End Select

      mButtons = Value
      SetForm()
    End Set
  End Property

  Public Property MessageStyle() As MsgBoxStyle
    Get
      MessageStyle = mMessageStyle
    End Get

    Set(ByVal Value As MsgBoxStyle)
      ' A value that also carries button bits, e.g. Question Or OkCancel (32 + 1 = 33), matches no
      ' case and throws.
      Select Case Value
        Case MsgBoxStyle.Critical
        Case MsgBoxStyle.Question
        Case MsgBoxStyle.Exclamation
        Case MsgBoxStyle.Information
        Case Else
          Throw New Exception("Folgende MsgBoxStyles sind realisiert:" &
                              "Question, Exclamation, Critical, Information")
      End Select

      mMessageStyle = Value
      SetForm()
    End Set
  End Property

  Public Property TextStyle() As TextStyleID
    Get
      TextStyle = mTextStyle
    End Get

    Set(ByVal Value As TextStyleID)
      mTextStyle = Value
      SetForm()
    End Set
  End Property

  ''' <summary>
  ''' Re-applies every stored value each time, so setters can run in any order and each leaves the
  ''' form matching the full state.
  ''' </summary>
  Private Sub SetForm()
    Me.Text = Title
    Me.txtMessage.Text = Message
    lblMessage.Text = Message

    Select Case mTextStyle
      Case TextStyleID.TextBox
        txtMessage.Visible = True
        lblMessage.Visible = False
        txtMessage.ReadOnly = True
      Case TextStyleID.TextBoxEdit
        txtMessage.Visible = True
        lblMessage.Visible = False
        txtMessage.ReadOnly = False
      Case TextStyleID.Label
        txtMessage.Visible = False
        lblMessage.Visible = True
      Case Else
        Throw New Exception("Unbekannter TextStyle [" & [Enum].GetName(GetType(TextStyleID), mTextStyle) & "]")
    End Select

    ' All buttons are hidden first so that switching from YesNoCancel to OkOnly leaves no stale
    ' buttons. No Case Else is needed because the Buttons setter admits only these four values.
    cmdCancel.Visible = False
    cmdNo.Visible = False
    cmdOK.Visible = False
    cmdYes.Visible = False
    Select Case Me.Buttons
      Case MsgBoxStyle.OkOnly
        cmdOK.Visible = True
      Case MsgBoxStyle.OkCancel
        cmdOK.Visible = True
        cmdCancel.Visible = True
      Case MsgBoxStyle.YesNo
        cmdNo.Visible = True
        cmdYes.Visible = True
      Case MsgBoxStyle.YesNoCancel
        cmdCancel.Visible = True
        cmdNo.Visible = True
        cmdYes.Visible = True
    End Select

    ' The ImageList keys must match these names; one image supplies both the picture box and the
    ' window icon.
    Select Case MessageStyle
      Case MsgBoxStyle.Question
        PictureBox.Image = ImageList.Images("Question")
        Me.Icon = System.Drawing.Icon.FromHandle(CType(ImageList.Images("Question"), System.Drawing.Bitmap).GetHicon)
      Case MsgBoxStyle.Exclamation
        PictureBox.Image = ImageList.Images("Exclamation")
        Me.Icon = System.Drawing.Icon.FromHandle(CType(ImageList.Images("Exclamation"), System.Drawing.Bitmap).GetHicon)
      Case MsgBoxStyle.Critical
        PictureBox.Image = ImageList.Images("Critical")
        Me.Icon = System.Drawing.Icon.FromHandle(CType(ImageList.Images("Critical"), System.Drawing.Bitmap).GetHicon)
      Case MsgBoxStyle.Information
        PictureBox.Image = ImageList.Images("Information")
        Me.Icon = System.Drawing.Icon.FromHandle(CType(ImageList.Images("Information"), System.Drawing.Bitmap).GetHicon)
    End Select
  End Sub

  ''' <summary>
  ''' Closing via the title bar leaves DialogResult at None; mapping it to Cancel gives the caller a
  ''' button result.
  ''' </summary>
  Private Sub frmMessageBox_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    If Me.DialogResult = Windows.Forms.DialogResult.None Then Me.DialogResult = Windows.Forms.DialogResult.Cancel
  End Sub

  Private Sub frmMessageBox_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
    SetForm()
  End Sub

  Private Sub cmdYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdYes.Click
    Me.DialogResult = Windows.Forms.DialogResult.Yes
    Close()
  End Sub

  Private Sub cmdNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNo.Click
    Me.DialogResult = Windows.Forms.DialogResult.No
    Close()
  End Sub

  Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
    Me.DialogResult = Windows.Forms.DialogResult.Cancel
    Close()
  End Sub

  Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
    Me.DialogResult = Windows.Forms.DialogResult.OK
    Close()
  End Sub

  ''' <summary>
  ''' In TextBoxEdit mode this keeps Message in step with user edits, so the caller can read the
  ''' edited text after closing. Assignments made by SetForm also pass through here and store the
  ''' same text.
  ''' </summary>
  Private Sub txtMessage_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMessage.TextChanged
    mstrMessage = Me.txtMessage.Text
  End Sub

End Class
End Namespace
