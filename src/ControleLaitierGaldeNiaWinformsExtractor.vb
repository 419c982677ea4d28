' Adds WinForms cell styling to the inherited ControleLaitierGaldeNiaExtractor through the
' CellFormatting member of IWinformsCommandeExtractor. The method takes a column name and the
' row's ControleLaitierGaldeNia as value. From that object it sets alignment, back and fore
' colors, and the cell's read-only flag. Nothing is stored between calls, so each cell's style
' depends only on its own row object and column name.
Imports System.Windows.Forms
Imports Lordaren.Facturation.Objets.Extractions.GaldeNia
Imports Lordaren.Elevage.Objets.Arsoe

Public Class ControleLaitierGaldeNiaWinformsExtractor
	Inherits ControleLaitierGaldeNiaExtractor
	Implements IWinformsCommandeExtractor

	''' <summary>
	''' Styles one grid cell from the row's ControleLaitierGaldeNia. Salmon background marks a
	''' missing value, red text marks a billed value that differs from the calculated one, and a
	''' red background marks the strongest warnings.
	''' </summary>
	Public Sub CellFormatting(
			datagrid As GallaTor.Winforms.KryptonToolkit.Controls.DataGridView,
			columnName As String,
			value As Object,
			e As DataGridViewCellFormattingEventArgs
		) _
	Implements IWinformsCommandeExtractor.CellFormatting
		' A null value skips all styling and also the argument checks. Rows with no bound object
		' keep the default style, and a null datagrid or e goes unnoticed in that case.
		If value IsNot Nothing Then
			ArgumentNullException.ThrowIfNull(datagrid, NameOf(datagrid))
			ArgumentNullException.ThrowIfNull(e, NameOf(e))

			' The Object is assigned directly, so it is converted at run time. A value of any
			' other type throws InvalidCastException here.
			Dim controleLaitier As ControleLaitierGaldeNia = value

			' The cell itself is fetched because ReadOnly cannot be set through e.CellStyle. Only
			' the col_Selected branch uses it.
			Dim dataGridViewCell As DataGridViewCell = datagrid.Rows(e.RowIndex).Cells(e.ColumnIndex)

			' Any column name not listed below matches no case and is left with its default style.
			Select Case columnName
				Case "col_ErrorIcon", "col_NatureContratIcon"
					e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

				Case "col_Selected"
					' ReadOnly is rewritten on every formatting pass. A row whose LockSelect turns
					' False becomes editable again, though any gray set earlier is not reset here.
					dataGridViewCell.ReadOnly = controleLaitier.LockSelect
					If controleLaitier.LockSelect Then
						e.CellStyle.BackColor = Color.Gray
						e.CellStyle.SelectionBackColor = Color.DarkSlateGray
					End If

				Case "col_LibelleDatePassage1", "col_LibelleDatePassage2", "col_LibelleDatePassage3"
					e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

				Case "col_LibelleNombreVPPassage1"
					e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
					' The count is compared as its label text, so only the exact string "0" turns
					' salmon. An empty label does not.
					If controleLaitier.LibelleNombreVPPassage1 = "0" Then e.CellStyle.BackColor = Color.LightSalmon

				Case "col_ContratPassage1"
					e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
					' A missing protocol is flagged only when the passage holds data. For example,
					' Aucun with IsEmptyPassage1 True leaves the cell unstyled.
					If controleLaitier.ProtocolePassage1 = TypageProtocolePeseeCL.Aucun And Not controleLaitier.IsEmptyPassage1 Then e.CellStyle.BackColor = Color.LightSalmon

				Case "col_LibelleNombreVPPassage2"
					e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
					If controleLaitier.LibelleNombreVPPassage2 = "0" Then e.CellStyle.BackColor = Color.LightSalmon

				Case "col_ContratPassage2"
					e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
					If controleLaitier.ProtocolePassage2 = TypageProtocolePeseeCL.Aucun And Not controleLaitier.IsEmptyPassage2 Then e.CellStyle.BackColor = Color.LightSalmon

				Case "col_LibelleNombreVPPassage3"
					e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
					If controleLaitier.LibelleNombreVPPassage3 = "0" Then e.CellStyle.BackColor = Color.LightSalmon

				Case "col_ContratPassage3"
					e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
					If controleLaitier.ProtocolePassage3 = TypageProtocolePeseeCL.Aucun And Not controleLaitier.IsEmptyPassage3 Then e.CellStyle.BackColor = Color.LightSalmon

				Case "col_PrinonoDemiCotisationBase"
					e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

				Case "col_LibelleNombreVachesMoyenne"
					e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

				Case "col_LibelleNombreConseilCalcule"
					e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

				Case "col_LibelleNombreCotisationBase"
					e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
					' Red text marks a billed count that differs from the calculated one.
					If controleLaitier.NombreCotisationBase <> controleLaitier.NombreCotisationBaseCalcule Then e.CellStyle.ForeColor = Color.Red

				Case "col_LibelleNombreVachesFacturees"
					e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
					' Both checks can apply together. With 0 billed and an average of 12, the cell
					' gets a salmon background and red text.
					If controleLaitier.NombreVachesFacturees = 0 Then e.CellStyle.BackColor = Color.LightSalmon
					If controleLaitier.NombreVachesMoyenne <> controleLaitier.NombreVachesFacturees Then e.CellStyle.ForeColor = Color.Red

				Case "col_TypeContratPeseeFacture"
					If controleLaitier.TypeProtocolePeseeFacture = TypageProtocolePeseeCL.Aucun Then e.CellStyle.BackColor = Color.LightSalmon
					If controleLaitier.TypeProtocolePeseeCalcule <> controleLaitier.TypeProtocolePeseeFacture Then e.CellStyle.ForeColor = Color.Red

				Case "col_SansPesee"
					e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
					' SansPesee is shown with the strongest marker, a red background, whenever it
					' is True.
					If controleLaitier.SansPesee Then e.CellStyle.BackColor = Color.Red

				Case "col_TypeConseilFacture"
					If controleLaitier.TypeConseilFacture = TypageConseilCL.Aucun Then e.CellStyle.BackColor = Color.LightSalmon
					If controleLaitier.TypeConseilCalcule <> controleLaitier.TypeConseilFacture Then e.CellStyle.ForeColor = Color.Red

				Case "col_LibelleNombreConseilFacture"
					e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
					' A zero billed count counts as missing only if the calculation does not
					' report an absence. With 0 billed and AbsenceConseilCalcule True, no salmon
					' appears, but the text still turns red if NombreConseilCalcule is not 0.
					If controleLaitier.NombreConseilFacture = 0 And Not controleLaitier.AbsenceConseilCalcule Then e.CellStyle.BackColor = Color.LightSalmon
					If controleLaitier.NombreConseilCalcule <> controleLaitier.NombreConseilFacture Then e.CellStyle.ForeColor = Color.Red

				Case "col_AvecReductionConseil"
					e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

				Case "col_LocationPreleveurRobot"
					e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
					' A mismatch on this flag gets a red background rather than red text.
					If controleLaitier.LocationPreleveurRobotCalcule <> controleLaitier.LocationPreleveurRobot Then e.CellStyle.BackColor = Color.Red

				Case "col_ExemptLocationPreleveurRobot"
					e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

				Case "col_LibelleNombreLocationPreleveurRobot"
					e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
					' The count column uses the weaker marker, red text, when billed and
					' calculated counts differ.
					If controleLaitier.NombreLocationPreleveurRobot <> controleLaitier.NombreLocationPreleveurRobotCalcule Then e.CellStyle.ForeColor = Color.Red

				' All the Cetomir columns are only centered and carry no warning colors.
				Case "col_LibelleServiceCetomir"
					e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

				Case "col_LibelleDateDebutCetomir"
					e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

				Case "col_LibelleDateFinCetomir"
					e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

				Case "col_LibelleFermePiloteCetomir"
					e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

				Case "col_AvecCetomir"
					e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

			End Select
		End If
	End Sub

End Class
