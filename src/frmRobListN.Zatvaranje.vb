' Commits pending grid edits when the form closes and may stop there; otherwise it saves the grid
' layout to a chosen XML file, records the sort settings and calls SpremiDataSet. On activation,
' focus goes to C1TrueDBGrid1.
Imports System.IO
Imports System.Drawing.Printing


Partial Public Class frmRobListN

    Inherits System.Windows.Forms.Form


    Private Sub frmRobListN_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.C1TrueDBGrid1.Focus()
    End Sub

    Private Sub frmRobListN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click

    End Sub

    Private Sub frmRobListN_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Edits are committed first so that HasChanges sees them. When chkOmogIzm is checked,
        ' answering No returns early, and so does having no changes. These returns do not set
        ' e.Cancel, so the form still closes.
        If OK_KLIKNUT = False Then
            If RobaCM IsNot Nothing Then RobaCM.EndCurrentEdit()
            Me.BindingContext(dsRobList.Tables("Postava")).EndCurrentEdit()
            Me.BindingContext(dsRobList.Tables("Dummy")).EndCurrentEdit()
            If ListUslCM IsNot Nothing Then ListUslCM.EndCurrentEdit()

            If chkOmogIzm.Checked = True Then
                If dsRobList.HasChanges = True Then
                    If System.Windows.Forms.MessageBox.Show("Želite li spremiti promjene?", "Nordaza", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                        Return
                    End If
                Else

                    Return

                End If
            End If
        End If

        ' Reset so the next close goes through these checks again.
        OK_KLIKNUT = False

        ' When LAYOUTIPRIKAZ is False and RobListLyt.xml already exists, the layout goes to
        ' RobListLyt2.xml. In every other case it goes to RobListLyt.xml.
        If ZDekl.LAYOUTIPRIKAZ = False Then
            LayOutFile = "RobListLyt.xml"

            ZDekl.LayoutPath = App_path() + "\" + LayOutFile
            If System.IO.File.Exists(ZDekl.LayoutPath) Then
                LayOutFile = "RobListLyt2.xml"

                ZDekl.LayoutPath = App_path() + "\" + LayOutFile
            Else
                LayOutFile = "RobListLyt.xml"
                ZDekl.LayoutPath = App_path() + "\" + LayOutFile
            End If
        Else
            LayOutFile = "RobListLyt.xml"

            ZDekl.LayoutPath = App_path() + "\" + LayOutFile
        End If
        Me.C1TrueDBGrid1.SaveLayout(ZDekl.LayoutPath)

        ' SORTLA is 1 or 0, and SORTLAStr keeps RobaDV's current sort expression. Both are set
        ' before SpremiDataSet runs.
        If chkSpremiSort.Checked = True Then
            SORTLA = 1
        Else
            SORTLA = 0
        End If
        SORTLAStr = RobaDV.Sort

        SpremiDataSet()

    End Sub

    Private Sub frmRobListN_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked


    End Sub
End Class
