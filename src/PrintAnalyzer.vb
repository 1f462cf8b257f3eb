' Fills an on-screen summary form with one analyzer's readings and prints a paper report for every
' device in a list. mnuPrint_Analyzer clears the form's label and textbox pairs, scales the
' configured logo to its box, fills one pair per measurement whose print setting is on, then lays
' the pairs out in two columns. mnuPrint_Click gets customer details and a printer, draws a scaled
' logo, then prints the header, the owner and customer lines, the grid readings and the comments
' once per copy. Both read the same registry settings for the logo path and the measurement
' filter, and index g_measure_list and g_measure_disp_units in step.
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6

Module PrintAnalyzer
    ''' <summary>
    ''' Reloaded from the form on each call of mnuPrint_Analyzer. The label and textbox at the same
    ''' index form one reading, so txtData must have at least as many entries as lblData.
    ''' </summary>
    Dim lblData() As Label
    Dim txtData() As TextBox

    Public Sub mnuPrint_Analyzer(ByVal index As Integer, ByVal alist As List(Of Device))

        'program to print analyzer readings for selected analyzer. The analyzer's position in alist is passed via "index"

        Dim j As Integer
        Dim col As Integer

        Dim num_rows_per_col As Integer
        Dim row_index As Integer
        Dim Sx As Single, Sy As Single, Ratio_X As Single, Ratio_Y As Single

        With PrintSummaryForm
            lblData = CType(ControlArrayUtils.getControlArray(.grpPrintData.Controls, "lblData", ""), Label())
            txtData = CType(ControlArrayUtils.getControlArray(.grpPrintData.Controls, "txtData", ""), TextBox())

            'clear all of the readings from the form
            For j = 0 To lblData.Length - 1
                ' Every pair is cleared and hidden so readings from an earlier call don't linger;
                ' only pairs refilled below are shown again.
                lblData(j).Text = ""
                txtData(j).Text = ""
                lblData(j).Visible = False
                txtData(j).Visible = False
            Next j

            ' The title comes from alist, but readings come from MainWindow.analyzer_list at the
            ' same index, so both lists must have that position.
            .txtTitle.Text = alist.Item(index).name


            If GetSetting(My.Application.Info.Title, "printing_info", "logo_path", "") <> "" Then
                ' The old image is released before loading the new one, since Image.FromFile keeps
                ' its file open until disposal.
                If .pbxLogo.Image IsNot Nothing Then .pbxLogo.Image.Dispose()
                .pbxLogo.Image = Image.FromFile(GetSetting(My.Application.Info.Title, "printing_info", "logo_path", ""))
                Sy = .pbxLogo.Image.Height
                Sx = .pbxLogo.Image.Width

                'Resize picture to fit
                Ratio_Y = .pbxLogo.Height / Sy  'box over picture, on each side
                Ratio_X = .pbxLogo.Width / Sx
                ' The smaller ratio fits both sides. For a 200x100 box and a 400x100 image,
                ' Ratio_Y is 1 and Ratio_X is 0.5, so the box becomes 200x50. The box keeps this
                ' size, so the next call measures against the shrunk box.
                If Ratio_Y < Ratio_X Then
                    .pbxLogo.Width = Sx * Ratio_Y   'set logo width
                    .pbxLogo.Height = Sy * Ratio_Y   'set logo Height
                Else
                    .pbxLogo.Width = Sx * Ratio_X   'set logo width
                    .pbxLogo.Height = Sy * Ratio_X   'set logo Height
                End If
            End If
            .lblDate.Text = Format(Now, "MM/dd/yyyy  h:mm:ss tt")


            'there are 2 columns for each device physically
            j = 0
            For col = 0 To g_measure_list.Count - 1
                ' The stored string is converted to Boolean, and the default "True" means a
                ' measurement prints unless it was switched off.
                If GetSetting(My.Application.Info.Title, "printing_info", g_measure_list.Item(col), CStr(True)) Then
                    lblData(j).Text = g_measure_list.Item(col)
                    Dim Data As Single = MainWindow.analyzer_list(index).measurement_value(g_measure_list.Item(col))
                    txtData(j).Text = Data.ToString(MainWindow.analyzer_list(index).measurement(g_measure_list.Item(col)).format) & " " & g_measure_disp_units.Item(col)
                    ' j counts filled pairs, so the form needs at least as many pairs as there are
                    ' enabled measurements.
                    j = j + 1
                End If
            Next col

            ' Five readings give 5\2+1 = 3 rows; four readings also give 3.
            num_rows_per_col = (j \ 2) + 1  '\ is integer divide

            'print in two columns
            row_index = 0
            ' The loop limit is read once, from the count above, before j restarts at 0.
            For j = 0 To j - 1
                row_index = j \ 2  'split readings into 2 columns
                ' Rows are evenly spaced. A group 400 high with 3 rows gives steps of 100, so pair
                ' 3 (row 1) gets Top 200. Only Top is set; the horizontal position stays as the
                ' controls have it.
                lblData(j).Top = (.grpPrintData.Height / (num_rows_per_col + 1)) * (row_index + 1)
                txtData(j).Top = (.grpPrintData.Height / (num_rows_per_col + 1)) * (row_index + 1)
                lblData(j).Visible = True
                txtData(j).Visible = True
            Next j
        End With

        PrintSummaryForm.Show()
    End Sub


    Public Sub mnuPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs, ByVal alist As List(Of Device))

        Dim line_text As String
        ' prt is used as created unless a printer's name matches the dialog's choice below.
        Dim prt As New Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer
        Dim logo As New PictureBox
        Dim Shr As Single, Swd As Single

        With frmCustomer

            ' Cancelling the customer dialog ends the sub before anything is printed.
            Select Case .ShowDialog()
                Case System.Windows.Forms.DialogResult.Abort, System.Windows.Forms.DialogResult.Cancel, System.Windows.Forms.DialogResult.No
                    Exit Sub
            End Select

            ' An error in the printer dialog, the lookup or the logo drawing jumps to FoundError,
            ' which skips the logo but still prints the text.
            On Error GoTo FoundError
            Select Case .PrintDialog1.ShowDialog
                Case DialogResult.Abort, DialogResult.Cancel, DialogResult.No
                    Exit Sub
            End Select


            'store the parameters selected through dialog in variables
            Dim copies As Integer = .PrintDialog1.PrinterSettings.Copies

            'look through printers and try to identify logo with the anticipated printer in order to print. If can't, won't print logo
            'Printer is of printers(#). Ensures correct handle
            prt.ScaleMode = 5  'inches


            For i As Integer = 0 To (Printers.Count - 1)
                If Printers.Item(i).DeviceName = .PrintDialog1.PrinterSettings.PrinterName Then
                    prt = Printers(i)
                    ' Setting i to Count stops the loop, because Next then moves it past the
                    ' limit.
                    i = Printers.Count  'end loop
                End If
            Next i


            If GetSetting(My.Application.Info.Title, "printing_info", "logo_path", "") <> "" Then
                logo.Image = Image.FromFile(GetSetting(My.Application.Info.Title, "printing_info", "logo_path", ""))
                Dim log_hgt As Single = Support.FromPixelsUserHeight(logo.Image.Height, 8430, 562) 'FromPixelsUserHeight = ScaleY
                Dim log_wid As Single = Support.FromPixelsUserWidth(logo.Image.Width, 13980, 932)   'FromPixelsUserWidth = ScaleX
                ' The smaller ratio scales both sides, keeping the aspect ratio within a 2895
                ' square. A width of 5790 and a height of 2895 give ratios 0.5 and 1, so the logo
                ' becomes 2895 by 1447.5.
                Dim ratio1 As Single = 2895 / log_wid
                Dim ratio2 As Single = 2895 / log_hgt
                If ratio1 < ratio2 Then
                    logo.Width = Support.ToPixelsUserWidth(log_wid * ratio1, 13980, 932)
                    logo.Height = Support.ToPixelsUserHeight(log_hgt * ratio1, 8430, 562)
                    ' The longer side prints at 1.5 inches and the other side is scaled by the
                    ' aspect ratio, so the wide logo above prints at 1.5 by 0.75.
                    Shr = Support.FromPixelsUserHeight(logo.Height, 8430, 562) * (1.5 / Support.FromPixelsUserWidth(logo.Width, 13980, 932))
                    Swd = 1.5
                Else
                    logo.Width = Support.ToPixelsUserWidth(log_wid * ratio2, 13980, 932)
                    logo.Height = Support.ToPixelsUserHeight(log_hgt * ratio2, 8430, 562)
                    Shr = 1.5
                    Swd = Support.FromPixelsUserWidth(logo.Width, 13980, 932) * (1.5 / Support.FromPixelsUserHeight(logo.Height, 8430, 562))
                End If
                ' The logo's left edge sits at 0.5 and its bottom edge at 1.75, because the top is
                ' 1.75 minus its height.
                prt.PaintPicture(logo.Image, 0.5, 1.75 - Shr, Swd, Shr, 0, 0, Single.NaN, Single.NaN)
            End If

FoundError:
            ' An error during printing jumps to print_err, which tells it and ends the sub.
            On Error GoTo print_err
            ' Each copy is a separate document closed by EndDoc, and the logo is drawn once before
            ' this loop, so only the first copy carries it.
            For i As Integer = 1 To copies

                ' This is set on every copy, on whichever printer object the lookup left in prt.
                prt.ScaleMode = 5 'this prints the "Newline..." in the program and reposition logo.image which is BMP and resized above
                ' Four blank lines at size 18 push the text below the logo area.
                prt.CurrentX = (prt.ScaleWidth / 2) - 1.5 : prt.FontSize = 18
                prt.Print(" ")
                prt.Print(" ")
                prt.Print(" ")
                prt.Print(" ")
                prt.CurrentX = (prt.ScaleWidth / 2)


                prt.Print("Date: " & Today)
                prt.CurrentX = (prt.ScaleWidth / 2)
                prt.Print("W/O: " & frmCustomer.txtWO.Text)
                prt.Print(" ")

                ' With ScaleLeft at -1, CurrentX 0 lies one inch in from the page's left edge.
                prt.CurrentX = (prt.ScaleWidth / 2) : prt.ScaleLeft = -1
                prt.CurrentX = 0
                prt.Print(GetSetting(My.Application.Info.Title, "owner_info", "owner_name", ""))
                prt.CurrentX = 0
                prt.Print(GetSetting(My.Application.Info.Title, "owner_info", "owner_addr1", ""))
                prt.Print(GetSetting(My.Application.Info.Title, "owner_info", "owner_addr2", ""))
                prt.Print(GetSetting(My.Application.Info.Title, "owner_info", "owner_addr3", ""))
                prt.CurrentX = 0
                prt.Print(GetSetting(My.Application.Info.Title, "owner_info", "owner_phone", ""))

                prt.Print(" ")
                prt.CurrentX = 0
                prt.Print(" ")

                prt.FontBold = False
                prt.Print("Customer: " & frmCustomer.txtName.Text)

                ' Empty fields print as underscores to fill in by hand. Make "Ford", no model and
                ' serial "123" give "Make:  Ford   Model:  __________Serial:  123".
                line_text = "Make:  "
                If frmCustomer.txtMake.Text <> "" Then
                    line_text = line_text & frmCustomer.txtMake.Text & "   "
                Else
                    line_text = line_text & "__________"
                End If
                line_text = line_text & "Model:  "
                If frmCustomer.txtModel.Text <> "" Then
                    line_text = line_text & frmCustomer.txtModel.Text & "   "
                Else
                    line_text = line_text & "__________"
                End If
                line_text = line_text & "Serial:  "
                If frmCustomer.txtSerial.Text <> "" Then
                    line_text = line_text & frmCustomer.txtSerial.Text
                Else
                    line_text = line_text & "__________"
                End If
                prt.Print(line_text)

                line_text = "Unit:  "
                If frmCustomer.txtUnit.Text <> "" Then
                    line_text = line_text & frmCustomer.txtUnit.Text & "   "
                Else
                    line_text = line_text & "__________"
                End If
                line_text = line_text & "  Hours:  "
                If frmCustomer.txtHours.Text <> "" Then
                    line_text = line_text & frmCustomer.txtHours.Text & "   "
                Else
                    line_text = line_text & "__________"
                End If
                line_text = line_text & "Tech:  "
                If frmCustomer.txtTech.Text <> "" Then
                    line_text = line_text & frmCustomer.txtTech.Text
                Else
                    line_text = line_text & "___________"
                End If
                prt.Print(line_text)


                prt.Print(" ")
                prt.Print(" ")

                prt.FontItalic = True
                prt.CurrentX = (prt.ScaleWidth / 2) - 2.5
                prt.Print("Display Readouts")
                prt.CurrentX = (prt.ScaleWidth / 2) - 2.5
                prt.Print(" ")
                prt.FontSize = 16
                prt.FontItalic = False


                ' Device j reads from grid column j+1 and row k, so the grid's rows must follow
                ' g_measure_list order.
                For j As Integer = 0 To alist.Count - 1

                    prt.Print(alist(j).name + " Readings")

                    For k As Integer = 0 To g_measure_list.Count - 1
                        ' This is the same per-measurement print filter that the on-screen form
                        ' uses.
                        If GetSetting(My.Application.Info.Title, "printing_info", g_measure_list.Item(k), CStr(True)) Then
                            prt.CurrentX = (prt.ScaleWidth / 2) - 3
                            prt.Write(SPC(4), g_measure_list.Item(k))
                            ' An empty cell prints only "=" and the units.
                            If MainWindow.DataGridView1.Item(j + 1, k).Value Is Nothing Then
                                prt.Print(SPC(6), "= " + g_measure_disp_units.Item(k))
                            Else
                                ' Only the text before " / " is converted, so "12.5 / 13.0" prints
                                ' as 12.5. Text that can't be converted raises an error, which
                                ' goes to print_err.
                                Dim reading As Single = Split(MainWindow.DataGridView1.Item(j + 1, k).Value, " / ")(0)
                                Dim reading_text As String = reading.ToString(alist.Item(j).measurement(g_measure_list.Item(k)).Format)
                                prt.Print(SPC(6), "= " & reading_text & " " & g_measure_disp_units.Item(k))   'J + 1 as skipping col 0
                            End If
                        End If
                    Next k
                Next j

                prt.Print(" ")
                prt.Print(" ")
                prt.Print("  Comments: ")
                prt.Write("            " & frmCustomer.comments.Text)

                prt.EndDoc()
            Next i
        End With
        If logo.Image IsNot Nothing Then logo.Image.Dispose()
        logo.Dispose()
        Exit Sub

print_err:
        ' The message shows the error's description, and the sub ends after it.
        MsgBox("The report could not be printed: " & Err.Description, MsgBoxStyle.Exclamation, "InfraView")
    End Sub

End Module
