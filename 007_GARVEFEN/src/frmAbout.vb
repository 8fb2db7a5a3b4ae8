Imports System.IO
Imports System.Reflection
Imports System.Xml

Public Class frmAbout

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' close the dialog
        Me.Close()
    End Sub

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strFileName As String

        ' get file xml
        strFileName = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
        ' Initial.xml must sit beside the executing assembly.
        strFileName += "\Initial.xml"

        ' Any failure below clears the version line, replacing the designer's placeholder text.
        Try
            ' check file existing
            If (My.Computer.FileSystem.FileExists(strFileName) = False) Then
                ' can't find file
                Throw New Exception("Unable to open file")
            End If

            ' LoadFileXML returns Nothing instead of throwing when the file cannot be loaded.
            Dim xmlProperty As XmlDocument = LoadFileXML(strFileName)
            If (xmlProperty Is Nothing) Then
                Throw New Exception("Unable to open file")
            End If

            If (IsAvaliableTag(xmlProperty, "ZALDEDOR") = False) Then
                ' neither this file is xml format that create by zaldedor tool nor not write by correct format  of zaldedor tool
                Throw New Exception("This file isn't Zaldedor File.")
            Else
                Dim strXModel As String
                Dim strFileType As String

                strXModel = ReadTag(xmlProperty, "ZALDEDOR", "Common", "Model")
                If (strXModel <> "GARVEFEN") Then
                    Throw New Exception("This file isn't compatible with GARVEFEN")
                End If

                strFileType = ReadTag(xmlProperty, "ZALDEDOR", "Common", "FileType")
                If (strFileType <> "InitialFile") Then
                    Throw New Exception("This file isn't InitialFile")
                End If
            End If

            ' get information
            Dim strVersion As String
            Dim strDate As String

            strVersion = ReadTag(xmlProperty, "ZALDEDOR", "Common", "Version")
            strDate = ReadTag(xmlProperty, "ZALDEDOR", "Common", "Date")

            lbVersion.Text = "Software Version: " + strVersion + " (" + strDate + ")"
        Catch ex As Exception
            ' error happening
            lbVersion.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' import XML
    ''' </summary>
    ''' <param name="filename">Path of the file</param>
    Private Function LoadFileXML(ByVal filename As String) As XmlDocument
        Dim xmlReadDoc As New XmlDocument

        Try
            xmlReadDoc.Load(filename)
            Return xmlReadDoc
        Catch eX As XmlException
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Checking existing Tag in XML file
    ''' </summary>
    ''' <param name="xmlDoc">Xml Document class</param>
    ''' <param name="strTag">tag string</param>
    ''' <returns>True: exist; False: no existing tag</returns>
    Private Function IsAvaliableTag(ByVal xmlDoc As XmlNode, ByVal strTag As String) As Boolean
        Dim xmlNode As XmlNode

        ' "//" matches the first element with this name anywhere in the document, not only the
        ' root.
        xmlNode = xmlDoc.SelectSingleNode("//" + strTag)
        If (Not xmlNode Is Nothing And TypeOf (xmlNode) Is XmlElement = True) Then
            ' found
            Return True
        Else
            ' Not found
            Return False
        End If
    End Function

    ''' <summary>
    ''' Read node in XML file
    ''' </summary>
    ''' <param name="xmlDoc">XML document class</param>
    ''' <param name="strTags">List of node</param>
    ''' <returns>Innertext of node</returns>
    Private Function ReadTag(ByVal xmlDoc As XmlDocument, ByVal ParamArray strTags() As String) As String
        Dim swWriter As New StringWriter
        Dim xmlNode As XmlNode

        ' find first tag in the list
        xmlNode = xmlDoc.SelectSingleNode("//" + strTags(0))
        ' And evaluates both sides, but TypeOf on Nothing is False, so a missing node does not
        ' throw.
        If (Not xmlNode Is Nothing And TypeOf (xmlNode) Is XmlElement = True) Then
            ' tagIndex starts at 0, so the first tag, already found through "//", is skipped.
            ' Each later tag must be a direct child of the previous one. For
            ' ("ZALDEDOR", "Common", "Model"), Model's text is read when tagIndex = 2.
            Dim tagIndex As UInt32
            For Each x In strTags
                If (tagIndex > 0) Then
                    Dim xmlChildNode As XmlNode

                    ' traverse subnode in xml document
                    xmlChildNode = xmlNode.SelectSingleNode(strTags(tagIndex))
                    If (Not xmlChildNode Is Nothing And TypeOf (xmlChildNode) Is XmlElement = True) Then
                        If (tagIndex = UBound(strTags)) Then
                            ' OK, get innertext
                            swWriter.WriteLine(xmlChildNode.InnerText)
                        Else
                            ' No, It's not last node, go to next node of tag
                            xmlNode = xmlChildNode
                        End If
                    Else
                        ' Error, Not found tag
                        swWriter.Close()
                        ' A missing child node returns Nothing. The callers' string comparisons
                        ' treat this the same as an empty string.
                        Return Nothing
                    End If
                End If

                tagIndex += 1
            Next
        End If
        swWriter.Close()

        ' WriteLine adds a line break that Trim removes. If the first tag is not found, or only
        ' one tag is given, the result is an empty string, not Nothing.
        Return swWriter.ToString.Trim
    End Function

End Class
