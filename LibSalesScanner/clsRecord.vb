' Wraps the base class's record data in a REC element: DataAsXML puts BaseDataAsXML between
' tab-indented open and close tags, and CreateFromXML clears inherited state before passing the
' text to BaseCreateFromXML.
Imports LibLorbeto.XMLClasses

Public Class clsRecord
    Inherits clsBase

    Const XMLOPENTAG As String = "<REC>"
    Const XMLCLOSETAG As String = "</REC>"


    Public Sub Clear()
        MyBase.BaseClear()
    End Sub

    Public Function DataAsXML() As String
        Try
            Dim sReturn As New System.Text.StringBuilder
            sReturn.AppendLine(vbTab & XMLOPENTAG)
            sReturn.Append(BaseDataAsXML)
            sReturn.AppendLine(vbTab & XMLCLOSETAG)
            Return sReturn.ToString
        Catch ex As Exception
            Throw ex
        End Try

    End Function


    Public Function CreateFromXML(XMLData As String) As Boolean
        Try
            ' Clearing first keeps values from an earlier load out of the new record.
            Me.Clear()
            Return MyBase.BaseCreateFromXML(XMLData)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
