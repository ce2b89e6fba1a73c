Imports System.Xml

Public Class clsPref
    Private doc As XmlDocument
    Private xmlPath As String
    Private Shared _instance As clsPref

    ''' <summary>
    ''' Only the first call builds the instance, so the eDirectory passed on any later call is
    ''' ignored and the pref.xml already chosen stays in use.
    ''' </summary>
    Public Shared Function getInstance(eDirectory As String) As clsPref
        If IsNothing(_instance) Then
            _instance = New clsPref(eDirectory)
        End If
        Return _instance
    End Function
    Private Sub New(eDirectory As String)
        xmlPath = System.IO.Path.Combine(eDirectory, "pref.xml")

        ' A missing file stops the whole application right after the message box, so no instance
        ' ever exists without a loaded document.
        If (Not IO.File.Exists(xmlPath)) Then
            MsgBox("Unable to load pref file from " & xmlPath)
            End
        End If
        loadDoc()
    End Sub

    ''' <summary>
    ''' Each call replaces doc with a fresh parse of the file on disk.
    ''' </summary>
    Protected Sub loadDoc()
        doc = New XmlDocument
        doc.Load(xmlPath)
    End Sub

    ''' <summary>
    ''' The returned items are the XmlNode objects themselves, so callers read attributes such as
    ''' pattern, printer and printerType from them directly.
    ''' </summary>
    Public Function getPatterns() As Collection
        Dim patterns As New Collection
        Dim pref As XmlNode
        For Each pref In doc.DocumentElement.ChildNodes

            ' Nodes such as comments or text have no attribute collection and are skipped here.
            If (Not IsNothing(pref.Attributes)) Then
                If (pref.Attributes("type").Value = "pattern") Then
                    patterns.Add(pref)
                End If
            End If
        Next
        Return patterns
    End Function
    ''' <summary>
    ''' The first child whose name attribute matches wins, and a missing name yields "", so an
    ''' absent parameter and one stored with an empty value look the same.
    ''' </summary>
    Public Function getParam(paramName As String) As String

        Dim pref As XmlNode

        For Each pref In doc.DocumentElement.ChildNodes

            If (Not IsNothing(pref.Attributes)) AndAlso pref.Attributes("name") IsNot Nothing Then

                If (pref.Attributes("name").Value = paramName) Then
                    Return pref.Attributes("value").Value
                End If
            End If
        Next

        Return ""

    End Function

    ''' <summary>
    ''' Only the exact text "1" counts as true, and the answer comes back as the string form of the
    ''' Boolean, so "0", "" or "yes" all give the False text.
    ''' </summary>
    Public Function getBooleanParam(paramName As String) As String

        Dim pref = Me.getParam(paramName)

        If (pref = "1") Then
            Return CStr(True)
        Else
            Return CStr(False)
        End If


    End Function

    ''' <summary>
    ''' An existing pref with a matching name is updated in place and written out, otherwise a new
    ''' param node is appended, and any exception along either path turns into a False result.
    ''' </summary>
    Public Function saveParam(paramName As String, paramValue As String) As Boolean

        Try
            For Each node As XmlNode In doc.DocumentElement.ChildNodes
                If (node.Name = "pref") AndAlso (node.Attributes("name")) IsNot Nothing Then
                    If (node.Attributes("name").Value = paramName) Then
                        node.Attributes("value").Value = paramValue
                        doc.Save(xmlPath)
                        loadDoc()
                        Return True
                    End If

                End If
            Next


            Return addParamNode(paramName, paramValue)

        Catch ex As Exception
            Return False

        End Try


    End Function
    ''' <summary>
    ''' The new element carries type "param", so getPatterns and resetPatterns leave it alone.
    ''' </summary>
    Protected Function addParamNode(paramName As String, paramValue As String) As Boolean
        Dim pref As XmlNode = doc.CreateElement("pref")
        Dim prefName As XmlAttribute = doc.CreateAttribute("name")
        prefName.Value = paramName
        pref.Attributes.Append(prefName)

        Dim prefvalue As XmlAttribute = doc.CreateAttribute("value")
        prefvalue.Value = paramValue
        pref.Attributes.Append(prefvalue)
        Dim prefType As XmlAttribute = doc.CreateAttribute("type")
        prefType.Value = "param"
        pref.Attributes.Append(prefType)

        doc.DocumentElement.AppendChild(pref)
        doc.Save(xmlPath)
        loadDoc()

        Return True

    End Function
    Public Sub resetPatterns()

        ' The loop runs from the last child down because each RemoveChild shifts later siblings
        ' left, and a forward loop would skip the node after every removal.
        For i As Integer = doc.DocumentElement.ChildNodes.Count - 1 To 0 Step -1

            Dim pref = doc.DocumentElement.ChildNodes.Item(i)
            If (Not IsNothing(pref.Attributes)) Then
                If (pref.Attributes("type").Value = "pattern") Then
                    doc.DocumentElement.RemoveChild(pref)
                End If
            End If

        Next
        doc.Save(xmlPath)

    End Sub

    ''' <summary>
    ''' Nothing checks for an existing identical entry, so calling this twice with the same
    ''' arguments stores two pattern nodes.
    ''' </summary>
    Public Sub addPattern(pattern As String, printer As String, printerType As String)

        Dim patternNode As XmlNode = doc.CreateElement("pref")

        Dim attPattern As XmlAttribute = doc.CreateAttribute("pattern")
        attPattern.Value = pattern
        patternNode.Attributes.Append(attPattern)


        Dim attrPrinter As XmlAttribute = doc.CreateAttribute("printer")
        attrPrinter.Value = printer
        patternNode.Attributes.Append(attrPrinter)

        Dim attrType As XmlAttribute = doc.CreateAttribute("printerType")
        attrType.Value = printerType
        patternNode.Attributes.Append(attrType)


        Dim prefType As XmlAttribute = doc.CreateAttribute("type")
        prefType.Value = "pattern"
        patternNode.Attributes.Append(prefType)


        doc.DocumentElement.AppendChild(patternNode)
        doc.Save(xmlPath)
    End Sub

End Class
