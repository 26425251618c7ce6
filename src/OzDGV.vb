Namespace OzDGV

    ''' <summary>
    ''' Grid used for the field list and for each table tab.
    ''' </summary>
    Public Class OzDGV
        Inherits DataGridView

    End Class

End Namespace
