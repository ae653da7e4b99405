''' <summary>
''' Host workaround for Mono, not part of the site's own logic: Mono's GridView generates no columns
''' for the records of a data reader (their properties name IDataRecord as component type, which
''' Mono's column generator does not accept), so the grids bound to a SqlDataReader showed rows
''' without cells. Web.config maps every asp:GridView to this class, which reads such a reader into
''' a table first; the columns are then generated from its data as before.
''' </summary>
Public Class ReaderGridView
    Inherits System.Web.UI.WebControls.GridView

    Protected Overrides Sub PerformDataBinding(data As IEnumerable)
        Dim reader = TryCast(data, IDataReader)
        If reader IsNot Nothing Then
            Dim table As New DataTable
            table.Load(reader)
            data = table.DefaultView
        End If
        MyBase.PerformDataBinding(data)
    End Sub
End Class
