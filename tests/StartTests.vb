''' <summary>
''' Checks that the program's forms build without error. The main window must have File and Help
''' among its top menus, with the access-key ampersands removed before matching, and more than ten
''' toolbar buttons. Every Form type in the program's assembly that has a public parameterless
''' constructor is created and then disposed.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainWindowHasItsMenusAndToolbar()
        Using frm As New FamiliaBuilder.frmAlbum
            Dim lstMenus As New List(Of String)
            For Each mnu As MenuItem In frm.Menu.MenuItems
                lstMenus.Add(mnu.Text.Replace("&", ""))
            Next
            Assert.Contains("File", lstMenus)
            Assert.Contains("Help", lstMenus)
            Assert.True(frm.tlbActions.Buttons.Count > 10)
        End Using
    End Sub

    <Fact>
    Public Sub EveryFormConstructs()
        For Each typForm As Type In GetType(FamiliaBuilder.frmAlbum).Assembly.GetTypes()
            If GetType(Form).IsAssignableFrom(typForm) AndAlso typForm.GetConstructor(Type.EmptyTypes) IsNot Nothing Then
                Using frm As Form = CType(Activator.CreateInstance(typForm), Form)
                End Using
            End If
        Next
    End Sub

End Class
