Imports System.Windows.Forms

''' <summary>
''' Styles the cells of the host program's grid, called from the grid's CellFormatting event.
''' </summary>
Public Interface IWinformsCommandeExtractor

	Sub CellFormatting(
			datagrid As GallaTor.Winforms.KryptonToolkit.Controls.DataGridView,
			columnName As String,
			value As Object,
			e As DataGridViewCellFormattingEventArgs
		)

End Interface
