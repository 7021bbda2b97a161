Imports System.Drawing

Namespace Legend
''' <summary>
''' Klasse beschreibt eine Legendeneinheit
''' </summary>
Public Class [Entry]

    ''' <summary>
    ''' The ID is free text chosen by the caller. Legend.GetEntry matches it with =, so with
    ''' duplicate IDs the first entry in list order wins.
    ''' </summary>
    Private mstrID As String
    'Hintergrundfarbe=Farbe des Beispieltextes
    Private mBackgroundcolor As Color
    'Beispieltext dessen Hintergrundfarbe festgelegt werden soll
    Private mstrSampletext As String
    'Beschreibungstext für die Information welche Bedeutung die Hintergrundfarbe des Beispieltextes hat
    Private mstrDescription As String
    'Schriftfarbe
    Private mFontcolor As Color = Color.Black
    'Schriftart
    Private mFont As New Font("Microsoft Sans Serif", 8.25)
    'Ausrichtung des Beispieltextes
    Private mSampletextAlign As ContentAlignment = ContentAlignment.MiddleCenter

#Region "Public Constructor"
    ''' <summary>
    ''' Standard Konstruktor
    ''' </summary>
    ''' <param name="pstrId">ID, kann individuell festgelegt werden (String)</param>
    ''' <param name="pBackgroundcolor">Hintergrundfarbe des Beispieltextes (System.Drawing.Color)</param>
    ''' <param name="pstrSampletext">Beispieltext, dessen Hintergrundfarbe beschrieben werden soll </param>
    ''' <param name="pstrDescription">Beschreibung der Hintergrundfarbe des Beispieltextes</param>
    Public Sub New(ByVal pstrId As String, ByVal pBackgroundcolor As Color, ByVal pstrSampletext As String, ByVal pstrDescription As String)
        ' Overloads that leave out font colour, font or alignment keep the field defaults: black,
        ' 8.25 pt Microsoft Sans Serif, and MiddleCenter.
        mstrID = pstrId
        'Hintergrundfarbe
        mBackgroundcolor = pBackgroundcolor
        'Beispieltext
        mstrSampletext = pstrSampletext
        'Text für die Bedeutung der Hintergrundfarbe des Beispieltextes
        mstrDescription = pstrDescription
    End Sub

    ''' <summary>
    ''' Standard Konstruktor
    ''' </summary>
    ''' <param name="pstrId">ID, kann individuell festgelegt werden (String)</param>
    ''' <param name="pBackgroundcolor">Hintergrundfarbe des Beispieltextes (System.Drawing.Color)</param>
    ''' <param name="pstrSampletext">Beispieltext, dessen Hintergrundfarbe beschrieben werden soll </param>
    ''' <param name="pBeispieltextAlign">Ausrichtung des Beispieltextes (System.Drawing.ContentAlignment)</param>
    ''' <param name="pstrDescription">Beschreibung der Hintergrundfarbe des Beispieltextes</param>
    Public Sub New(ByVal pstrId As String, ByVal pBackgroundcolor As Color, ByVal pstrSampletext As String, ByVal pBeispieltextAlign As ContentAlignment, ByVal pstrDescription As String)
        ' Alignment is set after the base constructor has run, so font colour and font keep their
        ' defaults.
        Me.New(pstrId, pBackgroundcolor, pstrSampletext, pstrDescription)
        'Ausrichtung des Beispieltextes setzen
        SampletextAlign = pBeispieltextAlign
    End Sub

    ''' <summary>
    ''' Standard Konstruktor
    ''' </summary>
    ''' <param name="pstrId">ID, kann individuell festgelegt werden (String)</param>
    ''' <param name="pBackgroundcolor">Hintergrundfarbe des Beispieltextes (System.Drawing.Color)</param>
    ''' <param name="pFontcolor">Schriftfarbe des Beispieltextes</param>
    ''' <param name="pstrSampletext">Beispieltext, dessen Hintergrundfarbe beschrieben werden soll </param>
    ''' <param name="pstrDescription">Beschreibung der Hintergrundfarbe des Beispieltextes</param>
    Public Sub New(ByVal pstrId As String, ByVal pBackgroundcolor As Color, ByVal pFontcolor As Color, ByVal pstrSampletext As String, ByVal pstrDescription As String)
        ' Only the font colour is changed, so font and alignment keep their defaults.
        Me.New(pstrId, pBackgroundcolor, pstrSampletext, pstrDescription)
        'Schriftfarbe festlegen
        mFontcolor = pFontcolor
    End Sub

    ''' <summary>
    ''' Standard Konstruktor
    ''' </summary>
    ''' <param name="pstrId">ID, kann individuell festgelegt werden (String)</param>
    ''' <param name="pBackgroundcolor">Hintergrundfarbe des Beispieltextes (System.Drawing.Color)</param>
    ''' <param name="pFontcolor">Schriftfarbe des Beispieltextes</param>
    ''' <param name="pFont">Schriftart des Beispieltextes, der mit dem Beispieltext angezeigt werden soll</param>
    ''' <param name="pstrSampletext">Beispieltext, dessen Hintergrundfarbe beschrieben werden soll </param>
    ''' <param name="pstrDescription">Beschreibung der Hintergrundfarbe des Beispieltextes</param>
    Public Sub New(ByVal pstrId As String, ByVal pBackgroundcolor As Color, ByVal pFontcolor As Color, ByVal pFont As Font, ByVal pstrSampletext As String, ByVal pstrDescription As String)
        ' The given font replaces the default instance. Nothing is stored as given, without a
        ' check.
        Me.New(pstrId, pBackgroundcolor, pstrSampletext, pstrDescription)
        'Schriftfarbe festlegen
        mFontcolor = pFontcolor
        'Schriftart festlegen
        mFont = pFont
    End Sub

    ''' <summary>
    ''' Standard Konstruktor
    ''' </summary>
    ''' <param name="pstrId">ID, kann individuell festgelegt werden (String)</param>
    ''' <param name="pBackgroundcolor">Hintergrundfarbe des Beispieltextes (System.Drawing.Color)</param>
    ''' <param name="pFontcolor">Schriftfarbe des Beispieltextes</param>
    ''' <param name="pFont">Schriftart des Beispieltextes, der mit dem Beispieltext angezeigt werden soll</param>
    ''' <param name="pstrSampletext">Beispieltext, dessen Hintergrundfarbe beschrieben werden soll </param>
    ''' <param name="pSampletextAlign">Ausrichtung des Beispieltextes (System.Drawing.ContentAlignment)</param>
    ''' <param name="pstrDescription">Beschreibung der Hintergrundfarbe des Beispieltextes</param>
    Public Sub New(ByVal pstrId As String, ByVal pBackgroundcolor As Color, ByVal pFontcolor As Color, ByVal pFont As Font, ByVal pstrSampletext As String, ByVal pSampletextAlign As ContentAlignment, ByVal pstrDescription As String)
        ' Chains to the font overload first, then replaces the MiddleCenter default alignment.
        Me.New(pstrId, pBackgroundcolor, pFontcolor, pFont, pstrSampletext, pstrDescription)
        'Ausrichtung des Beispieltextes setzen
        mSampletextAlign = pSampletextAlign
    End Sub
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' ID, kann individuell festgelegt werden (String)
    ''' </summary>
    Public Property [ID]() As String
        Get
            Return mstrID
        End Get
        Set(ByVal Value As String)
            mstrID = Value
        End Set
    End Property

    ''' <summary>
    ''' Hintergrundfarbe des Beispieltextes (System.Drawing.Color)
    ''' </summary>
    Public Property [Backgroundcolor]() As Color
        Get
            Return mBackgroundcolor
        End Get
        Set(ByVal Value As Color)
            ' ctlLegende copies this into a label only when the legend is assigned, so later
            ' changes do not update labels already shown.
            mBackgroundcolor = Value
        End Set
    End Property

    ''' <summary>
    ''' Schriftfarbe des Beispieltextes
    ''' </summary>
    Public Property [Fontcolor]() As Color
        Get
            Return mFontcolor
        End Get
        Set(ByVal Value As Color)
            mFontcolor = Value
        End Set
    End Property

    ''' <summary>
    ''' Schriftart des Beispieltextes, der mit dem Beispieltext angezeigt werden soll
    ''' </summary>
    Public Property [Font]() As Font
        Get
            Return mFont
        End Get
        Set(ByVal Value As Font)
            ' Like the colours, the font is read only when the labels are built.
            mFont = Value
        End Set
    End Property

    ''' <summary>
    ''' Beispieltext, dessen Hintergrundfarbe beschrieben werden soll (String)
    ''' </summary>
    Public Property [Sampletext]() As String
        Get
            Return mstrSampletext
        End Get
        Set(ByVal Value As String)
            ' Also forms part of both generated label names, together with the running entry
            ' number.
            mstrSampletext = Value
        End Set
    End Property

    ''' <summary>
    ''' Beschreibungstext für die Information welche Bedeutung die Hintergrundfarbe des Beispieltextes hat
    ''' </summary>
    ''' <value>String</value>
    Public Property [Description]() As String
        Get
            Return mstrDescription
        End Get
        Set(ByVal Value As String)
            ' Shown in an auto-sized label, and the longest description sets the width of the
            ' legend control.
            mstrDescription = Value
        End Set
    End Property

    ''' <summary>
    ''' Ausrichtung des Beispieltextes (System.Drawing.ContentAlignment)
    ''' </summary>
    Public Property [SampletextAlign]() As ContentAlignment
        Get
            Return mSampletextAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            ' Applied to the sample label only; the description label is always MiddleLeft.
            mSampletextAlign = Value
        End Set
    End Property

#End Region

End Class

End Namespace
