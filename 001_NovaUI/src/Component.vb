Imports Nova.Utility


'----------------------------------------------------------------------------------------
' DataConnectionDialog
'
' Component für die Anzeige des Dialogs zur Auswahl einer Datenverbindung.
'
' Interess. Links: OLE DB data link Dialogs (C++) 
' http://msdn.microsoft.com/en-us/library/ms641765.aspx
'----------------------------------------------------------------------------------------
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
<Obsolete("Zur Auswahl einer Datenbankverbindung ist der Microsoft Data Connection Dialog zu verwenden. Dieser ist auf NuGet verfügbar.")>
Public Class DataConnectionDialog
    Inherits System.ComponentModel.Component

#Region "Windows Form Designer generated code "

    ''' <summary>
    ''' Runs the parameterless constructor first, so InitializeComponent has run before the
    ''' component joins the container.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Erforderlich für die Unterstützung des Windows.Forms Class Composition-Designers
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows.Forms Class Composition-Designer erforderlich.
        InitializeComponent()
    End Sub

    'Die Komponente überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows.Forms Class Composition-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows.Forms Class Composition-Designer erforderlich
    'Das Bearbeiten ist mit dem Windows.Forms Class Composition-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

#End Region

    ''' <summary>
    ''' Reset at the start of every ShowDialog call; it becomes True only when the dialog ends
    ''' with OK.
    ''' </summary>
    Private mbChanged As Boolean
    Private mConnectionString As ConnectionString

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property Changed As Boolean
        Get
            Return mbChanged
        End Get
    End Property

    ''' <summary>
    ''' Access to the ConnectionString object which holds the values for the connection.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.ReadOnly(True)>
    Public Property Connection As ConnectionString
        Get
            Return mConnectionString
        End Get
        Set
            mConnectionString = Value
        End Set
    End Property

    ''' <summary>
    ''' Die Verbindungszeichenfolge.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.DefaultValue("")>
    Public Property ConnectionString As String
        Get
            ' Returns an empty string while no connection has been set.
            Return If(mConnectionString Is Nothing, "", mConnectionString.Copy().ToString())
        End Get
        Set
            ' Any assignment creates a ConnectionString object, even for an empty string, so
            ' ShowDialog then uses PromptEdit rather than PromptNew. With Persist Security
            ' Info set to True, a password stays in the string that ADO hands back after the
            ' dialog.
            mConnectionString = New ConnectionString(Value)
            mConnectionString("Persist Security Info") = "True"
        End Set
    End Property


    Public Function ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window) As System.Windows.Forms.DialogResult
        Dim lobjDataLinks As Object
        Dim lobjConnection As Object

        Try

            mbChanged = False

            lobjDataLinks = CreateObject("DataLinks")
            ' Setting Hwnd makes the dialog open over the owner window. Without an owner the
            ' dialog has no parent window.
            If (owner IsNot Nothing) Then
                lobjDataLinks.Hwnd = owner.Handle.ToInt32()
            End If

            ' An existing connection is edited in place. When no connection is set, the user
            ' builds a new one.
            If mConnectionString IsNot Nothing Then
                lobjConnection = CreateObject("ADODB.Connection")
                lobjConnection.ConnectionString = ConnectionString
                If CBool(lobjDataLinks.PromptEdit(lobjConnection)) Then
                    mbChanged = True
                    ' OK replaces the stored object with a new one. A caller still holding the
                    ' old Connection object keeps the old values.
                    mConnectionString = New ConnectionString(lobjConnection.ConnectionString)
                    Return System.Windows.Forms.DialogResult.OK
                Else
                    Return System.Windows.Forms.DialogResult.Cancel
                End If
            Else
                ' PromptNew shows the Data Link Properties dialog box and lets the user 
                '   build a new connection.
                Dim lobjADOCnn = lobjDataLinks.PromptNew
                ' PromptNew returns Nothing when the user cancels.
                If lobjADOCnn Is Nothing Then
                    Return System.Windows.Forms.DialogResult.Cancel
                Else
                    mbChanged = True
                    mConnectionString = New ConnectionString(lobjADOCnn.ConnectionString)
                    Return System.Windows.Forms.DialogResult.OK
                End If
            End If

        Catch excExc As Exception
            Throw
        Finally
            ' Runs on every exit path, including the returns and a rethrown error.
            ' lobjConnection is only created on the edit path.
            If Not (lobjDataLinks Is Nothing) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(lobjDataLinks)
            If Not (lobjConnection Is Nothing) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(lobjConnection)

        End Try

    End Function

End Class

'----------------------------------------------------------------------------------------
' ComponentTranslator 
'
' Wird benötigt, um die Übersetzung von Listtexten, DTS-Texten, Messagetexten, etc. 
' abzudecken. Einzelnen Referenzen sind wie aus einem String-Table aufzurufen.  Statt 
' der Texte werden einzelne Bezeichner übergeben. Aus der Referenz wird der Origi-
' naltext zurückgegeben.        
'----------------------------------------------------------------------------------------   
Public Class ComponentTranslator

    Inherits System.Collections.DictionaryBase

    Private mhashControlIndex As New Hashtable()

    Public Event Refreshed()

    ''' <summary>
    ''' The order follows the hashtable, not the order of adding. An empty list gives a
    ''' zero-length array.
    ''' </summary>
    Public Function Names() As String()
        Dim larrReturnValue(Me.Count - 1) As String

        Dim lintIndex As Integer
        For Each lentEntry As DictionaryEntry In Me.InnerHashtable
            larrReturnValue(lintIndex) = lentEntry.Key.ToString()
            lintIndex += 1
        Next

        Return larrReturnValue
    End Function

    ''' <summary>
    ''' Fügt dieser Liste eine übersetzbare Referenz hinzu. Die Referenz ist der Name des Controls, die Übersetzung ist der Standard-Text.
    ''' </summary>
    ''' <param name="pControl">Das default-Control</param>
    Public Overloads Sub Add(ByVal pControl As System.Windows.Forms.Control)
        ' Control names and message IDs share one key space. A key that is already present
        ' makes Hashtable.Add throw ArgumentException.
        mhashControlIndex.Add(pControl.Name, pControl)
        Me.InnerHashtable.Add(pControl.Name, pControl.Text)
    End Sub

    ''' <summary>
    ''' Fügt dieser Liste einen allgemeinen Text aus einer anderen Quelle hinzu, z.B. aus einem Messagetext, einem Infotext etc.
    ''' </summary>
    ''' <param name="pstrMessageID">Die Referenz</param>
    ''' <param name="pstrDefaultMessage">der Standard-Text</param>
    Public Overloads Sub Add(ByVal pstrMessageID As String, ByVal pstrDefaultMessage As String)
        ' Message IDs have no control, so changing their text only updates the table.
        InnerHashtable.Add(pstrMessageID, pstrDefaultMessage)
    End Sub

    Public Sub Refresh()

        ' The entries are copied first because setting an item while enumerating
        ' InnerHashtable would break the enumeration. Each stored text is then written back to
        ' its control.
        Dim larrEntries(Me.Count - 1) As DictionaryEntry
        Me.InnerHashtable.CopyTo(larrEntries, 0)

        For Each lentEntry As DictionaryEntry In larrEntries
            Me(lentEntry.Key.ToString()) = lentEntry.Value.ToString()
        Next

        RaiseEvent Refreshed()
    End Sub

    '----------------------------------------------------------------------------------------
    ' Default Property der ComponentTranslator-Collection
    '----------------------------------------------------------------------------------------
    Default Public Property Item(ByVal pstrName As String) As String
        Get
            ' A missing key throws NullReferenceException instead of returning Nothing.
            Return Me.InnerHashtable(pstrName).ToString()
        End Get
        Set(ByVal pstrValue As String)
            ' An unknown key is added to the table. Only controls registered through
            ' Add(Control) get their Text updated.
            Me.InnerHashtable(pstrName) = pstrValue
            If mhashControlIndex.ContainsKey(pstrName) Then
                DirectCast(mhashControlIndex(pstrName), System.Windows.Forms.Control).Text = pstrValue
            End If

        End Set
    End Property
End Class
