Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports Nova.Extensions
Imports Nova.Utility
Imports NV.Tools
Imports NV.Tools.Extensions

''' <summary>
''' The rules of the maker's base classes that the library's jobs rest on.
''' </summary>
Public Class BaseRulesTests

    ''' <summary>
    ''' Both DBNull.Value and Nothing become the type's empty value: "" for N2Str, 0 for N2Int and
    ''' False for N2Bool. Ordinary values are converted, so 12 becomes "12" and "7" becomes 7.
    ''' </summary>
    <Fact>
    Public Sub N2ConvertsNothingAndDBNullToDefaults()
        Assert.Equal("", Nova.Tools.N2Str(DBNull.Value))
        Assert.Equal("", Nova.Tools.N2Str(Nothing))
        Assert.Equal("12", Nova.Tools.N2Str(12))
        Assert.Equal(0, Nova.Tools.N2Int(DBNull.Value))
        Assert.Equal(7, Nova.Tools.N2Int("7"))
        Assert.False(Nova.Tools.N2Bool(Nothing))
        Assert.True(Nova.Tools.N2Bool(True))
    End Sub

    <Fact>
    Public Sub IsValidDecimalNumberChecksTheTextAfterTheKey()
        ' The culture is switched to de-DE so that the comma is the decimal separator. The Finally
        ' block puts the saved culture back even when an assertion fails, so later tests on this
        ' thread are not affected.
        Dim previous = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Try
            ' control characters, a lone sign
            Assert.True(Nova.Tools.IsValidDecimalNumber("12,5", ChrW(8), 4, 0, 2))
            Assert.True(Nova.Tools.IsValidDecimalNumber("", "-"c, 0, 0, 2))
            ' the key goes in at the caret and replaces the selection
            Assert.True(Nova.Tools.IsValidDecimalNumber("12,5", "3"c, 2, 0, 2))
            ' The selection covers all five characters, so the text would become just "9".
            Assert.True(Nova.Tools.IsValidDecimalNumber("12,55", "9"c, 0, 5, 2))
            ' too many decimals, the separator without decimals, letters
            Assert.False(Nova.Tools.IsValidDecimalNumber("12,55", "1"c, 5, 0, 2))
            ' With zero decimals allowed, even the separator on its own is refused.
            Assert.False(Nova.Tools.IsValidDecimalNumber("12", ","c, 2, 0, 0))
            Assert.False(Nova.Tools.IsValidDecimalNumber("12", "x"c, 2, 0, 2))
            ' the upper bound on the absolute value
            Assert.True(Nova.Tools.IsValidDecimalNumber("-9", "9"c, 2, 0, 0, 99D))
            Assert.False(Nova.Tools.IsValidDecimalNumber("-99", "9"c, 3, 0, 0, 99D))
        Finally
            Thread.CurrentThread.CurrentCulture = previous
        End Try
    End Sub

    <Fact>
    Public Sub SqlServerDateRangeHasBothEnds()
        ' SQL Server's datetime type runs from 1 January 1753 to 31 December 9999. Both ends are
        ' accepted. The day before 1753 fails, and so does Date.MinValue (year 1).
        Assert.True(New Date(1753, 1, 1).IsValidSQLServerDateTime())
        Assert.True(New Date(9999, 12, 31, 23, 59, 59).IsValidSQLServerDateTime())
        Assert.False(New Date(1752, 12, 31).IsValidSQLServerDateTime())
        Assert.False(Date.MinValue.IsValidSQLServerDateTime())
    End Sub

    <Fact>
    Public Sub ConnectionStringParsesSetsCopiesAndRoundTrips()
        ' Key lookup ignores case, as the lower-case read on the Persist Security Info line shows.
        ' Copy gives an independent object: later changes to the original do not reach it. A key
        ' that was never set reads as Nothing. ToString produces text that parses back to the same
        ' values.
        Dim connection As New ConnectionString("Data Source=db.sqlite;User ID=nova")
        Assert.Equal("db.sqlite", connection("Data Source"))
        Dim copy = connection.Copy()
        connection("Persist Security Info") = "True"
        connection("User ID") = "other"
        Assert.Equal("True", connection("persist security info"))
        Assert.Equal("nova", copy("User ID"))
        Assert.Null(copy("Persist Security Info"))
        Dim roundTrip As New ConnectionString(connection.ToString())
        Assert.Equal("other", roundTrip("User ID"))
    End Sub

    <Fact>
    Public Sub DataConnectionDialogKeepsTheConnectionStringWithPersistSecurityInfo()
#Disable Warning BC40000
        ' BC40000 is the warning for using a member marked Obsolete. It is switched off only
        ' around this use.
        Using dialog As New Nova.UI.DataConnectionDialog()
#Enable Warning BC40000
            Assert.Equal("", dialog.ConnectionString)
            ' Assigning the string through the property keeps Data Source and User ID and adds
            ' Persist Security Info=True. It does not set Changed.
            dialog.ConnectionString = "Provider=SQLOLEDB;Data Source=server;User ID=nova"
            Assert.Equal("server", dialog.Connection("Data Source"))
            Assert.Equal("True", dialog.Connection("Persist Security Info"))
            Assert.Contains("user id=nova", dialog.ConnectionString.ToLowerInvariant())
            Assert.False(dialog.Changed)
        End Using
    End Sub

    <Fact>
    Public Sub Check4ArgumentNullThrowsOnlyForNothing()
        ' The name given as the first argument becomes ParamName. A value that is not Nothing is
        ' returned unchanged, so the call can sit inline in an expression. The exception for an
        ' unhandled enum value puts the enum's type name in its message.
        Dim ex = Assert.Throws(Of ArgumentNullException)(Sub() Call CStr(Nothing).Check4ArgumentNull("value", Nothing))
        Assert.Equal("value", ex.ParamName)
        Assert.Equal("x", "x".Check4ArgumentNull("value", Nothing))
        Assert.Contains("DialogResult", New UnhandledEnumValueException(DialogResult.OK).Message)
    End Sub

    <Fact>
    Public Sub ExceptionReportHoldsTheExceptionChainAndIsSaved()
        ' The report's text holds the outer exception's type and message, the inner exception's
        ' message and the machine name. PublishXML writes the same document to the given path, so
        ' loading that file gives identical OuterXml.
        Dim inner As New InvalidOperationException("inner cause")
        Dim handler As New ExceptionHandler(New ApplicationException("outer failure", inner))
        Dim text = handler.Xml.InnerText
        Assert.Contains("System.ApplicationException", text)
        Assert.Contains("outer failure", text)
        Assert.Contains("inner cause", text)
        Assert.Contains(Environment.MachineName, text)

        ' GetTempFileName already creates an empty file. PublishXML writes over it, and the test
        ' deletes it at the end.
        Dim file = Path.GetTempFileName()
        handler.PublishXML(file)
        Dim saved As New Xml.XmlDocument()
        saved.Load(file)
        Assert.Equal(handler.Xml.OuterXml, saved.OuterXml)
        IO.File.Delete(file)
    End Sub

End Class
