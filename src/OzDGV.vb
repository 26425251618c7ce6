Namespace OzDGV

    ''' <summary>
    ''' Grid used for the field list and for each table tab.
    ''' </summary>
    Public Class OzDGV
        Inherits DataGridView

        ''' <summary>
        ''' Binds with column auto-sizing off, then sizes the columns. Mono's DataGridView sizes each
        ''' auto-generated column before the new-row line has its cell, and throws.
        ''' </summary>
        Public Shadows Property DataSource As Object
            Get
                Return MyBase.DataSource
            End Get
            Set(value As Object)
                Dim _Mode As DataGridViewAutoSizeColumnsMode = AutoSizeColumnsMode
                AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                MyBase.DataSource = value
                AutoSizeColumnsMode = _Mode
            End Set
        End Property

    End Class

End Namespace
