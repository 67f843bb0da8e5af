' Stand-in for the ActiveReports engine: loads the .rpx layout into the report's sections.

Public Class ActiveReport
    Public Sections As New Collection
    Public Event DataInitialize As EventHandler

    Private mLayout As XElement

    Public Sub LoadLayout(ByVal t As Type, ByVal name As String)
        mLayout = XElement.Load(t.Assembly.GetManifestResourceStream(name))
        For Each xs In mLayout.<Section>
            Dim s As Section = Create(xs)
            For Each xc In xs.<Control>
                s.Controls.Add(Create(xc))
            Next
            Sections.Add(s, s.Name)
        Next
    End Sub

    ' Makes the class that the element's Type names and sets the fields that its attributes name.
    Private Shared Function Create(ByVal x As XElement) As Object
        Dim o = Activator.CreateInstance(Type.GetType("DataDynamics.ActiveReports." & x.@Type))
        For Each a In x.Attributes
            Dim f = o.GetType.GetField(a.Name.LocalName)
            If f IsNot Nothing Then f.SetValue(o, If(f.FieldType.IsEnum, [Enum].Parse(f.FieldType, a.Value), Convert.ChangeType(a.Value, f.FieldType)))
        Next
        Return o
    End Function
End Class
