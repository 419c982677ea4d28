' Stand-in for the third-party GallaTor Krypton toolkit grid, which no registry serves: the
' plain Windows Forms grid under the name that the host program's screens use.
Namespace Global.GallaTor.Winforms.KryptonToolkit.Controls

	Public Class DataGridView
		Inherits System.Windows.Forms.DataGridView
	End Class

End Namespace
