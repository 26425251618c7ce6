Namespace OzDGV

    ''' <summary>
    ''' Grid used for the field list and for each table tab.
    ''' </summary>
    Public Class OzDGV
        Inherits DataGridView

        ''' <summary>
        ''' Binds with column auto-sizing off, then sizes the columns. Mono's DataGridView sizes each
        ''' auto-generated column before the new-row line has its cell, and throws. Mono also keeps
        ''' the new-row editing flag of the last binding, and would then show the last row as the new
        ''' row, so it is cleared first; .NET has no such field.
        ''' </summary>
        Public Shadows Property DataSource As Object
            Get
                Return MyBase.DataSource
            End Get
            Set(value As Object)
                Dim _Flag As Reflection.FieldInfo = GetType(DataGridView).GetField("new_row_editing", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                If _Flag IsNot Nothing Then _Flag.SetValue(Me, False)
                Dim _Mode As DataGridViewAutoSizeColumnsMode = AutoSizeColumnsMode
                AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                MyBase.DataSource = value
                AutoSizeColumnsMode = _Mode
            End Set
        End Property

    End Class

End Namespace
