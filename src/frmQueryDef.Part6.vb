' Mirrors the type and category options into the current filter row drvPicListQuery as the user
' changes them. Each filter check box also enables its combo box only while it is not Unchecked.
Partial Friend Class frmQueryDef
	Inherits System.Windows.Forms.Form

	Private Sub chkTypeFilter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTypeFilter.CheckedChanged
		' The CheckState enum value is stored as is, so Indeterminate counts as on and enables the
		' combo.
		drvPicListQuery.Item("TypeFilter") = chkTypeFilter.CheckState
		If chkTypeFilter.CheckState <> System.Windows.Forms.CheckState.Unchecked Then
			cboType.Enabled = True
		Else
			cboType.Enabled = False
		End If
	End Sub

	Private Sub chkTypeShow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTypeShow.CheckedChanged
		drvPicListQuery.Item("TypeShow") = chkTypeShow.CheckState
	End Sub

	Private Sub cboType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboType.SelectedIndexChanged
		' Stores the combo's displayed text, not its index.
		drvPicListQuery.Item("Type") = cboType.Text
	End Sub

	Private Sub chkCategoryFilter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCategoryFilter.CheckedChanged
		drvPicListQuery.Item("CategoryFilter") = chkCategoryFilter.CheckState
		If chkCategoryFilter.CheckState <> System.Windows.Forms.CheckState.Unchecked Then
			cboCategory.Enabled = True
		Else
			cboCategory.Enabled = False
		End If
	End Sub
End Class
