' Stand-in for the maker's LibLorbeto library: the XML record base class (XMLClasses.clsBase).
Imports System.Reflection
Imports System.Xml.Linq

Namespace LibLorbeto.XMLClasses

  ''' <summary>Clears, writes and reads the derived class's public fields as &lt;Field&gt;value&lt;/Field&gt; lines.</summary>
  Public Class clsBase

    Private Function DataFields() As FieldInfo()
      Return Me.GetType().GetFields(BindingFlags.Public Or BindingFlags.Instance).OrderBy(Function(f) f.MetadataToken).ToArray()
    End Function

    Public Sub BaseClear()
      For Each f In DataFields()
        f.SetValue(Me, If(f.FieldType.IsValueType, Activator.CreateInstance(f.FieldType), Nothing))
      Next
    End Sub

    Public Function BaseDataAsXML() As String
      Dim sb As New Text.StringBuilder
      For Each f In DataFields()
        Dim txt As String = System.Security.SecurityElement.Escape(LibLorbeto.clsSettings.ToText(f.GetValue(Me)))
        sb.AppendLine(vbTab & "<" & f.Name & ">" & txt & "</" & f.Name & ">")
      Next
      Return sb.ToString
    End Function

    ''' <summary>Sets each public field named by an element of XMLData; False when the XML does not parse.</summary>
    Public Function BaseCreateFromXML(XMLData As String) As Boolean
      Dim root As XElement
      Try
        root = XElement.Parse("<root>" & XMLData & "</root>")
      Catch ex As Exception
        Return False
      End Try
      Dim fields = DataFields()
      For Each el In root.Descendants().Where(Function(x) Not x.HasElements)
        Dim f = fields.FirstOrDefault(Function(x) String.Equals(x.Name, el.Name.LocalName, StringComparison.OrdinalIgnoreCase))
        Dim value As Object = Nothing
        If f IsNot Nothing AndAlso LibLorbeto.clsSettings.FromText(el.Value, f.FieldType, value) Then f.SetValue(Me, value)
      Next
      Return True
    End Function

  End Class

End Namespace
