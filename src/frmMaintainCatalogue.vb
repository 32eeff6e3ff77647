''' <summary>
''' Asks the user how to proceed when no catalogue is found: create one, open one or exit. Load
''' hides the form, sizes and places the label and button row by hand, then centres and shows it.
''' Each button writes its mode constant to the shared strCatalogueMode and closes the form, and any
''' exception goes to ErrorProcess. Closing the window any other way leaves strCatalogueMode
''' untouched by this form.
''' </summary>
Public Class frmMaintainCatalogue

    Private Sub frmMaintainCatalogue_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The form stays hidden, with a wait cursor, until layout is done, and is shown again
            ' only at the end of the Try.
            Visible = False
            Cursor = Cursors.WaitCursor
            Text = "No Catalogue Found"

            lblNoCatalogue.Text = "No catalogue found, " & My.Application.Info.Title & _
                                  " cannot open without a catalogue." & vbCrLf & _
                                  "Please create a new catalogue or locate an existing catalogue."
            ' The width leaves a 14-pixel margin on each side of the label, so a 500-wide label
            ' gives 528. The height of 100 is provisional.
            ClientSize = New Size(lblNoCatalogue.Width + 28, 100)
            BackColor = clrSplashForm
            lblNoCatalogue.BackColor = clrSplashForm
            lblNoCatalogue.Left = 14
            lblNoCatalogue.Top = 27

            btnNewCatalogue.Width = 114
            btnNewCatalogue.Height = 24
            btnOpenCatalogue.Width = 114
            btnOpenCatalogue.Height = 24
            btnExit.Width = 114
            btnExit.Height = 24

            ' The buttons start 27 pixels below the label's bottom edge.
            btnNewCatalogue.Top = lblNoCatalogue.Top + lblNoCatalogue.Height + 20 + 7
            btnOpenCatalogue.Top = btnNewCatalogue.Top
            btnExit.Top = btnNewCatalogue.Top

            ' 342 is the three 114-wide buttons and 40 the two 20-pixel gaps, so this centres the
            ' row; a client width of 528 gives (528 - 382) / 2 = 73.
            btnNewCatalogue.Left = CInt((ClientSize.Width - 342 - 40) / 2)
            btnOpenCatalogue.Left = btnNewCatalogue.Left + btnNewCatalogue.Width + 20
            btnExit.Left = btnOpenCatalogue.Left + btnOpenCatalogue.Width + 20


            ' This must run after the buttons are placed, since the height ends 14 pixels below
            ' them.
            ClientSize = New Size(lblNoCatalogue.Width + 28, btnNewCatalogue.Top + btnNewCatalogue.Height + 14)
            CenterToParent()
            Cursor = Cursors.Default
            Visible = True
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnNewCatalogue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewCatalogue.Click
        Try
            ' The choice is recorded before closing so the rest of the application can read it.
            strCatalogueMode = CATALOGUE_NEW
            Close()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnOpenCatalogue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenCatalogue.Click
        Try
            strCatalogueMode = CATALOGUE_OPEN
            Close()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            ' Exit is stored as a mode like the other two choices; this form only closes and does
            ' not end the application itself.
            strCatalogueMode = CATALOGUE_EXIT
            Close()
        Catch ex As Exception
            ErrorProcess(ex)
        End Try
    End Sub
End Class
