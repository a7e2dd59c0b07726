''' <summary>
''' Reads attribute and element text from XML elements and appends lines to the marking window's
''' display box.
''' </summary>
Public Class xmlprocess
    Public Sub New()

    End Sub
    Public Function getAttr(ByRef node As Xml.XmlNode, attr As String) As String
        ' The node is converted to XmlElement, so a non-element node throws; a missing attribute
        ' yields an empty string.
        Dim element As Xml.XmlElement = node
        If element.GetAttribute(attr) <> "" Then
            Return element.GetAttribute(attr)
        Else
            Return ""
        End If
    End Function
    Public Function getText(ByRef node As Xml.XmlNode) As String
        Dim element As Xml.XmlElement = node
        If element.InnerText <> "" Then
            Return element.InnerText
        Else
            Return ""
        End If
    End Function

    Sub disp(ByRef content As String)
        Welcome.Mark.txtDisplay.Text = Welcome.Mark.txtDisplay.Text + vbNewLine + content
    End Sub
End Class
