Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml

Namespace Nova.Utility

    ''' <summary>
    ''' Builds an XML report of an exception and publishes it to the trace, a file or a web address.
    ''' </summary>
    Public Class ExceptionHandler

        ''' <summary>
        ''' The exception being reported; BuildReport follows its InnerException chain down to the
        ''' innermost one.
        ''' </summary>
        Private ReadOnly mException As Exception
        Private ReadOnly mXml As XmlDocument

        ''' <summary>
        ''' The report is built once, here, so its Time element records when the handler was
        ''' created, not when it is published, and every Publish method sends this same document.
        ''' </summary>
        Public Sub New(exception As Exception)
            mException = exception
            mXml = BuildReport()
        End Sub

        Public ReadOnly Property Xml As XmlDocument
            Get
                Return mXml
            End Get
        End Property

        ''' <summary>
        ''' Writes the report to the program's trace listeners.
        ''' </summary>
        Public Sub Publish()
            ' Flush makes buffered trace listeners write the report now instead of waiting until
            ' they are closed.
            Trace.WriteLine(mXml.OuterXml, "Exception")
            Trace.Flush()
        End Sub

        Public Sub PublishXML(fileName As String)
            ' XmlDocument.Save creates the file, or overwrites a file of that name.
            mXml.Save(fileName)
        End Sub

        ''' <summary>
        ''' Sends the report to the url by HTTP POST; throws when it is not accepted.
        ''' </summary>
        Public Sub Publish(url As String)
            Dim request As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
            Dim body As Byte() = Encoding.UTF8.GetBytes(mXml.OuterXml)
            request.Method = "POST"
            request.ContentType = "text/xml; charset=utf-8"
            ' The length must be the byte count of the UTF-8 body, not the character count,
            ' because a non-ASCII character takes more than one byte in UTF-8.
            request.ContentLength = body.Length
            Using stream As Stream = request.GetRequestStream()
                stream.Write(body, 0, body.Length)
            End Using
            ' HttpWebRequest.GetResponse already throws WebException for error statuses; this
            ' check also rejects any other status outside 200 to 299 that reaches this point.
            Using response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)
                If CInt(response.StatusCode) < 200 OrElse CInt(response.StatusCode) > 299 Then
                    Throw New WebException("The report was not accepted: " & CInt(response.StatusCode) & " " & response.StatusDescription)
                End If
            End Using
        End Sub

        Private Function BuildReport() As XmlDocument
            Dim doc As New XmlDocument()
            Dim root As XmlElement = doc.CreateElement("ExceptionReport")
            doc.AppendChild(root)
            ' The call comes from this assembly, so when there is no entry assembly, GetExeVersion
            ' falls back to this library's own file version.
            Dim version As FileVersionInfo = Nova.Tools.GetExeVersion()
            AddText(root, "Time", Date.Now.ToString("o"))
            AddText(root, "User", Environment.UserName)
            AddText(root, "Computer", Environment.MachineName)
            AddText(root, "Program", version.ProductName)
            AddText(root, "Version", version.FileVersion)
            ' Each inner exception is nested inside its outer one's element, so a chain A, B, C
            ' gives ExceptionReport/Exception(A)/Exception(B)/Exception(C).
            Dim parent As XmlElement = root
            Dim current As Exception = mException
            While current IsNot Nothing
                Dim node As XmlElement = doc.CreateElement("Exception")
                parent.AppendChild(node)
                AddText(node, "Type", current.GetType().FullName)
                AddText(node, "Message", current.Message)
                AddText(node, "Source", current.Source)
                AddText(node, "StackTrace", current.StackTrace)
                parent = node
                current = current.InnerException
            End While
            Return doc
        End Function

        ''' <summary>
        ''' A Nothing or empty value gives an empty element; any other value gets a newline
        ''' appended. For example, the Type of an ArgumentException is stored as
        ''' "System.ArgumentException" followed by a newline, so readers comparing the text must
        ''' trim it.
        ''' </summary>
        Private Shared Sub AddText(parent As XmlElement, name As String, value As String)
            Dim node As XmlElement = parent.OwnerDocument.CreateElement(name)
            node.InnerText = If(String.IsNullOrEmpty(value), "", value & Environment.NewLine)
            parent.AppendChild(node)
        End Sub

    End Class

End Namespace
