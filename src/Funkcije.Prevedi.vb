' Translates the visible text of a Windows Forms form from one language to another by passing each
' caption through PrevediRijec with the given source and target language values. Prevedi loads the
' dictionary, walks the form's top-level controls, then descends into GroupBox and Panel
' containers up to three levels deep. It rewrites control text, visible C1TrueDBGrid column
' captions, MenuStrip items with one dropdown level, and ToolStrip item text and tooltips. The
' form title is translated last.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Module Funkcije

    Public Sub Prevedi(ByVal TFrm As Object, ByVal fJezik As Object, ByVal tJezik As Object)
        UcitajRjecnik()
        ' UcitajRjecnik runs before this line, so its errors still surface, but from here on any
        ' failing late-bound access is skipped and the loop moves on to the next statement.
        On Error Resume Next
        ' When the dictionary flag RJECNIKUCITAN is False, the form is left completely unchanged.
        If RJECNIKUCITAN = False Then Exit Sub

        Dim Control As Control
        Dim cText As Object = ""
        ' TFrm is typed Object, so every member access here is late-bound; this loop sees only the
        ' form's direct children, and containers are handled by the nested loops below.
        For Each Control In TFrm.Controls
            cText = Control.Text
            Control.Text = PrevediRijec(cText, fJezik, tJezik)

            If TypeOf Control Is C1.Win.C1TrueDBGrid.C1TrueDBGrid Then
                ' The grid is fetched again by its Name from the form's collection, so the With
                ' block acts on whichever control is registered under that name.
                With TFrm.Controls(Control.Name)
                    For i As Object = 0 To .columns.count - 1
                        ' Column i is read through split 0's DisplayColumns at the same index, and
                        ' only visible columns get a translated caption; hidden ones keep their
                        ' text.
                        If .Splits(0).DisplayColumns(i).visible = True Then
                            Dim ColCaption As Object = .Splits(0).DisplayColumns(i).datacolumn.caption
                            .Splits(0).DisplayColumns(i).datacolumn.caption = PrevediRijec(ColCaption, fJezik, tJezik)
                        End If
                    Next
                End With
            End If

            If TypeOf Control Is MenuStrip Then
                With TFrm.Controls(Control.Name)

                    ' Only top-level menu items and their immediate DropDownItems are translated;
                    ' submenus nested below that level are not visited.
                    For Each tsb As Object In .items
                        tsb.Text = PrevediRijec(tsb.Text, fJezik, tJezik)
                        If TypeOf tsb Is ToolStripMenuItem Then
                            For Each sTS As Object In tsb.DropDownItems
                                sTS.Text = PrevediRijec(sTS.Text, fJezik, tJezik)
                            Next
                        End If
                    Next
                End With
            End If

            If TypeOf Control Is ToolStrip Then
                With TFrm.Controls(Control.Name)

                    For Each tsb As Object In .items
                        tsb.Text = PrevediRijec(tsb.Text, fJezik, tJezik)
                        ' ToolStrip items get both Text and ToolTipText translated, but their
                        ' dropdowns are not entered.
                        tsb.tooltiptext = PrevediRijec(tsb.tooltiptext, fJezik, tJezik)
                    Next
                End With
            End If

            If TypeOf Control Is GroupBox Or TypeOf Control Is Panel Then
                With TFrm.Controls(Control.Name)
                    For Each subControl As Object In .controls
                        subControl.Text = PrevediRijec(subControl.Text, fJezik, tJezik)
                        If TypeOf subControl Is C1.Win.C1TrueDBGrid.C1TrueDBGrid Then
                            With TFrm.Controls(Control.Name).Controls(subControl.name)
                                For i As Object = 0 To .columns.count - 1
                                    If .Splits(0).DisplayColumns(i).visible = True Then
                                        Dim ColCaption As Object = .Splits(0).DisplayColumns(i).datacolumn.caption
                                        .Splits(0).DisplayColumns(i).datacolumn.caption = PrevediRijec(ColCaption, fJezik, tJezik)
                                    End If
                                Next
                            End With
                        End If

                        ' Second nesting level: a container inside a GroupBox or Panel has its
                        ' children translated, including grids reached by a chained name lookup.
                        If TypeOf subControl Is GroupBox Or TypeOf subControl Is Panel Then
                            For Each subControl2 As Object In subControl.controls
                                subControl2.Text = PrevediRijec(subControl2.Text, fJezik, tJezik)
                                If TypeOf subControl2 Is C1.Win.C1TrueDBGrid.C1TrueDBGrid Then
                                    With TFrm.Controls(Control.Name).Controls(subControl.name).Controls(subControl2.name)
                                        For i As Object = 0 To .columns.count - 1
                                            If .Splits(0).DisplayColumns(i).visible = True Then
                                                Dim ColCaption As Object = .Splits(0).DisplayColumns(i).datacolumn.caption
                                                .Splits(0).DisplayColumns(i).datacolumn.caption = PrevediRijec(ColCaption, fJezik, tJezik)
                                            End If
                                        Next
                                    End With
                                End If

                                ' At the third level only the Text property is translated; grids,
                                ' menus and further containers there are not inspected.
                                If TypeOf subControl2 Is GroupBox Or TypeOf subControl2 Is Panel Then
                                    For Each subControl3 As Object In subControl2.controls
                                        subControl3.Text = PrevediRijec(subControl3.Text, fJezik, tJezik)
                                    Next
                                End If
                            Next
                        End If
                    Next
                End With
            End If


        Next
        ' The form caption is translated after all controls.
        TFrm.Text = PrevediRijec(TFrm.Text, fJezik, tJezik)

    End Sub

End Module
