' Replaces an existing GRN enclosure entry with a new one inside one SQL transaction, then can
' print the saved entry as a fixed-width text report. updateproc1 marks the old TrnGRNENC row
' (oldcode) as edited, inserts the new row under the code in txtcode, and sets or clears the
' enclose flag on each GRN listed in CheckedListBox1. Any exception rolls all of this back. After
' a successful save, and only when save-and-print is ticked, it calls PrintPreview or
' PrintPreviewHtml. PrintPreview reads the entry back by txtcode, so it only finds data once the
' commit has happened. The form-level connections, commands, datasets and the Pline counter are
' shared between these steps.
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility

Namespace Inventory
Partial Public Class Frm_Encloser
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves an edit as a replacement. It runs an edit mark on the old entry, an insert of the new
    ''' entry and one TrnGRN update per list item, all on CmdCommit under one transaction.
    ''' </summary>
    Private Sub updateproc1()
        Dim iResult As Integer
        Dim i As Integer
        Dim k1 As Integer
        Dim k2 As Integer
        Try
            ' ConCommit is reused if it is already open. Binding Trans to CmdCommit makes every
            ' later statement on CmdCommit part of the same transaction.
            If ConCommit.State = ConnectionState.Closed Then ConCommit.Open()
            Trans = ConCommit.BeginTransaction
            CmdCommit.Transaction = Trans

            ' Exit Sub here is inside the Try, so the Finally block still runs and disposes the
            ' transaction before any statement has executed.
            If txtencno.Text = "" Then
                MsgBox("Please Enter The ENC No !!", MsgBoxStyle.OkOnly, MsgTitle)
                cn.Close()
                txtencno.Focus()
                Exit Sub
            End If

            ' The previous entry is only flagged 'E' with user, time and host, not deleted. A
            ' Nothing oldcode is sent as an empty string.
            CmdCommit.CommandText = "Update TrnGRNENC set IsEditDel='E' ,DelCdUser=@DelCdUser,DelUserDt=GetDate(),DelHost=@DelHost where EntNo=@EntNo"
            CmdCommit.Parameters.Clear()
            CmdCommit.Parameters.AddWithValue("@DelCdUser", UserCode.ToString())
            CmdCommit.Parameters.AddWithValue("@DelHost", host1.ToString())
            CmdCommit.Parameters.AddWithValue("@EntNo", If(oldcode, ""))
            CmdCommit.Connection = ConCommit
            iResult = CmdCommit.ExecuteNonQuery
            ' Zero affected rows ends the save here without a commit. Finally then closes the
            ' connection and disposes the uncommitted transaction.
            If iResult > 0 Then

            Else
                MsgBox("Record Is Not Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
                Exit Sub
            End If

            ' The new entry number is read from txtcode after codegenerate. If that number already
            ' exists in TrnGRNENC, codegenerate is called once more, and the new value is not
            ' checked again.
            codegenerate()
            ' Read Uncommitted lets this check see rows that other sessions have not yet
            ' committed. It runs on cn, outside the save transaction.
            cmd = New SqlCommand("Set Transaction Isolation Level Read Uncommitted select EntNo from TrnGRNENC where EntNo=@EntNo", cn)
            cmd.Parameters.AddWithValue("@EntNo", txtcode.Text)
            cn.Open()
            dr = cmd.ExecuteReader
            If dr.Read Then
                cn.Close()
                codegenerate()
            End If
            cn.Close()

            ' The new row is stored live ('C') with Data 'ENC', and CdOldEnt links it back to the
            ' entry it replaces.
            CmdCommit.CommandText = "insert into TrnGRNENC(EntNo,Series,CdENCNo,ENCdt,TotPassingAmt,CdUser,Host,IsEditDel,CdOldEnt,Data,Branch) values(@EntNo,@Series,@CdENCNo,@ENCdt,@TotPassingAmt,@CdUser,@Host,'C',@CdOldEnt,'ENC',@Branch)"
            CmdCommit.Parameters.Clear()
            CmdCommit.Parameters.AddWithValue("@EntNo", txtcode.Text)
            CmdCommit.Parameters.AddWithValue("@Series", gridtxtseries.TextBox1.Text)
            CmdCommit.Parameters.AddWithValue("@CdENCNo", txtencno.Text)
            ' An untouched date mask trims to "/  /" and is stored as NULL. Any other text is
            ' reformatted with the dd/mmm/yyyy pattern.
            CmdCommit.Parameters.AddWithValue("@ENCdt", IIf(mtbencdate.Text.Trim.Equals("/  /"), DBNull.Value, VB6.Format(mtbencdate.Text, "dd/mmm/yyyy")))
            CmdCommit.Parameters.AddWithValue("@TotPassingAmt", txttotpassamt.Text)
            CmdCommit.Parameters.AddWithValue("@CdUser", UserCode.ToString())
            CmdCommit.Parameters.AddWithValue("@Host", host1.ToString())
            CmdCommit.Parameters.AddWithValue("@CdOldEnt", oldcode.ToString())
            CmdCommit.Parameters.AddWithValue("@Branch", branchno.ToString())
            CmdCommit.Connection = ConCommit
            iResult = CmdCommit.ExecuteNonQuery

            ' n2 equals the item count, so the loop visits every item in CheckedListBox1 exactly
            ' once.
            Dim n1, n2 As Integer
            n1 = CheckedListBox1.Items.Count
            n2 = n1.ToString()
            Dim a() As String
            Dim b() As String
            For i = 0 To n2 - 1
                If i <= n2 Then
                    ' Each item is split on single spaces: part 0 is the series and part 1 the GRN
                    ' number. An item without a space makes index 1 out of range, and the
                    ' resulting exception rolls back the whole save.
                    If CheckedListBox1.GetItemChecked(i) = True Then
                        a = CheckedListBox1.Items(i).ToString.Split(New [Char]() {" "})
                        CmdCommit.CommandText = "update TrnGRN set GRNEncloseStatus='1', ENCENTNO=@EncEntNo where Series=@Series and CdGRNNo=@CdGRNNo and IsEditDel='C' and Trngrn.Branchno=@Branchno"
                        CmdCommit.Parameters.Clear()
                        CmdCommit.Parameters.AddWithValue("@EncEntNo", txtcode.Text)
                        CmdCommit.Parameters.AddWithValue("@Series", a(0))
                        CmdCommit.Parameters.AddWithValue("@CdGRNNo", a(1))
                        CmdCommit.Parameters.AddWithValue("@Branchno", branchno.ToString())
                        CmdCommit.Connection = ConCommit
                        k1 = CmdCommit.ExecuteNonQuery
                    Else
                        ' Unchecked GRNs get status '0' but keep whatever ENCENTNO they had. Only
                        ' checked GRNs are pointed at the new entry.
                        b = CheckedListBox1.Items(i).ToString.Split(New [Char]() {" "})
                        CmdCommit.CommandText = "update TrnGRN set GRNEncloseStatus='0' where Series=@Series and CdGRNNo=@CdGRNNo and IsEditDel='C' and Trngrn.Branchno=@Branchno"
                        CmdCommit.Parameters.Clear()
                        CmdCommit.Parameters.AddWithValue("@Series", b(0))
                        CmdCommit.Parameters.AddWithValue("@CdGRNNo", b(1))
                        CmdCommit.Parameters.AddWithValue("@Branchno", branchno.ToString())
                        CmdCommit.Connection = ConCommit
                        k2 = CmdCommit.ExecuteNonQuery
                    End If
                End If
            Next
            ' The commit is reached only when every statement above ran without an exception.
            Trans.Commit()
        Catch ex As Exception
            ' Attempt to roll back the transaction.
            Try
                ' Trans.Connection is Nothing once the transaction has completed or lost its
                ' connection, so a rollback is tried only while it is still live.
                If Not Trans.Connection Is Nothing Then Trans.Rollback()
            Catch ex2 As SqlClient.SqlException
                ' This catch block will handle any errors that may have occurred
                ' on the server that would cause the rollback to fail, such as
                ' a closed connection.
                If Not Trans.Connection Is Nothing Then _
                      MsgBox("An exception of type " + ex2.GetType().ToString() + _
                            " was encountered while attempting to roll back the transaction.")
            End Try
            MsgBox("Data Not Updated " & Chr(13) & "An exception of type " + ex.GetType().ToString() + _
                 " was encountered while inserting the data.")
            Exit Sub
        Finally
            ' Finally runs on every exit path, including the Exit Sub calls above, so ConCommit is
            ' always closed and the command and transaction disposed.
            CmdCommit.Dispose()
            ConCommit.Close()
            Trans.Dispose()
        End Try
        ' iResult holds the insert's row count here. k1 and k2 keep only the count from the last
        ' checked and last unchecked GRN update.
        If iResult > 0 Or k1 > 1 Or k2 > 1 Then
            MsgBox("Record Is Successfully Updated !!", MsgBoxStyle.OkOnly, MsgTitle)
            Try
                ' A cmbprint of "1" prints via HTML and "2" via the text report. Any other value
                ' prints nothing. If printing throws, clearform is skipped because it shares the
                ' same Try.
                If chksaveprint.Checked = True Then
                    If cmbprint.Text = "1" Then
                        PrintPreviewHtml()
                    ElseIf cmbprint.Text = "2" Then
                        PrintPreview()
                    End If
                End If
                clearform()
            Catch ex As Exception
                MsgBox("Error While Generating Document" & Chr(13) & ex.ToString)
            End Try
        Else
            MsgBox("Record Is Not Updated !!", MsgBoxStyle.OkOnly, MsgTitle)

        End If
    End Sub
    ''' <summary>
    ''' Builds the report as an array of text lines: company heading, entry heading, one row per GRN
    ''' with page breaks, blank padding and totals. It writes the array to a file and hands that
    ''' file to an external program.
    ''' </summary>
    Public Sub PrintPreview()
        Try
            Dim i As Integer = 0
            Pline = 0

            Dim k, j As Integer
            k = 1
            j = MaxLine
            Dim kcnt As String
            Dim newlocation As String
            Dim stritems(j) As String
            ' The first MstCmp row for the branch supplies the heading. If no row exists, Rows(0)
            ' throws and the outer catch shows the exception.
            adp = New SqlDataAdapter("SELECT CmpNme, Add1, add2, city, Phone, Mobile, Email, Per1, Per2 FROM MstCmp where CmpNo=@CmpNo", cn)
            adp.SelectCommand.Parameters.AddWithValue("@CmpNo", branchno)
            dsCname.Reset()
            adp.Fill(dsCname, "Cmpny")
            ' Returns one row per GRN whose ENCENTNO points at the live entry in txtcode. Columns
            ' 0 to 5 are ENCNo, ENCdt, GRNNo, PartyName, BillAmount and PassingAmt, with both
            ' numbers shown as "Series-number".
            sql = "SELECT TrnGRNENC.Series + '-' + LTRIM(STR(TrnGRNENC.CdENCNo)) AS ENCNo, TrnGRNENC.ENCdt, TrnGRN.Series + '-' + LTRIM(STR(TrnGRN.CdGRNNo))  AS GRNNo, MstLedger.LedNmE AS PartyName, TrnGRN.TotAmt AS BillAmount, TrnGRN.PassingAmt FROM TrnGRNENC INNER JOIN TrnGRN ON TrnGRNENC.Entno = TrnGRN.ENCENTNO INNER JOIN MstLedger ON TrnGRN.CdSupplier = MstLedger.CdLed WHERE TrnGRNENC.IsEditDel = 'C' AND TrnGRNENC.Branch = @Branch AND TrnGRNENC.Entno = @EntNo"
            adp = New SqlDataAdapter(sql, cn)
            adp.SelectCommand.Parameters.AddWithValue("@Branch", branchno.ToString())
            adp.SelectCommand.Parameters.AddWithValue("@EntNo", txtcode.Text)
            ds.Reset()
            adp.Fill(ds, "TrnGRNENC")

            If ds.Tables(0).Rows.Count = 0 Then
                MsgBox("No Data Found.")
                Exit Sub
            End If
            Dim maxcount As Integer = ds.Tables(0).Rows.Count

            kcnt = CStr(ds.Tables(0).Rows.Count) / 19

            ' CInt rounds kcnt. For example, 25 rows gives 25/19 ≈ 1.32, which becomes 1, so
            ' newlocation is 2 and the array gets MaxLine*2 slots. 10 rows gives 0.53, which also
            ' rounds to 1. Only 9 or fewer rows give 0 and a single-size array.
            If CInt(kcnt) + 1 > 1 Then
                newlocation = CInt(kcnt) + 1
                ReDim stritems(CInt(j * newlocation))
            Else
                ReDim stritems(j)
            End If
            Pline = 0
            stritems(i) = ""
            i = i + 1
            Pline = Pline + 1
            ' The company name's length picks its layout: up to 40 characters, up to 48 with
            ' dchr.C96 and dchr.C80 around it, otherwise cut to 80.
            If dsCname.Tables(0).Rows(0).ItemArray(0).ToString.Length <= 40 Then
                stritems(i) = dchr.BBon + ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 40), 40) + dchr.BBoff
            ElseIf dsCname.Tables(0).Rows(0).ItemArray(0).ToString.Length <= 48 Then
                stritems(i) = dchr.C96 + dchr.BBon + ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 48), 48) + dchr.BBoff + dchr.C80
            Else
                stritems(i) = dchr.Bon + ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(0), 80), 80) + dchr.Boff
            End If
            i = i + 1
            Pline = Pline + 1
            ' Pline advances twice for each address line while i advances once, so Pline and the
            ' array index drift apart. The heading leaves Pline at 12 before the first GRN row.
            Pline = Pline + 1
            stritems(i) = ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(1), 80), 80)
            i = i + 1
            Pline = Pline + 1
            Pline = Pline + 1
            stritems(i) = ks002Lib.StrCenter(ks002Lib.TxtL(dsCname.Tables(0).Rows(0).ItemArray(2), 80), 80)
            i = i + 1
            Pline = Pline + 1
            stritems(i) = ks002Lib.StrCenter(ks002Lib.TxtL(Chr(27) & "-1" & Chr(27) & "EGRN ENCLOSER NOTE" & Chr(27) & "F" & Chr(27) & "-0", 80), 80)
            i = i + 1
            Pline = Pline + 1
            stritems(i) = ""
            i = i + 1
            Pline = Pline + 1
            Dim enc2 As String
            ' A NULL ENCdt comes back as DBNull, whose text is empty, so the date prints blank.
            If ds.Tables(0).Rows(0).ItemArray(1).ToString = "" Then
                enc2 = ""
            Else
                enc2 = Format(ds.Tables(0).Rows(0).ItemArray(1), "dd/MM/yyyy")
            End If

            stritems(i) = ks002Lib.TxtL("ENC No       : " & ds.Tables(0).Rows(0).ItemArray(0).ToString, 23) & Space(30) & "ENC Date : " & enc2
            i = i + 1
            Pline = Pline + 1
            stritems(i) = "----------------------------------------------------------------------------------"
            i = i + 1
            Pline = Pline + 1
            stritems(i) = "#   GRNNo.  Party Name                                 Bill Amt    Pass Amt       "
            i = i + 1
            Pline = Pline + 1
            stritems(i) = "----------------------------------------------------------------------------------"
            i = i + 1
            Pline = Pline + 1
            ' Passtotal sums column 4 (BillAmount) and total sums column 5 (PassingAmt). The
            ' totals line prints them in that order, under Bill Amt and Pass Amt.
            Dim total As Double
            total = 0
            Dim Passtotal As Double
            Passtotal = 0
            For rowctr As Integer = 0 To ds.Tables(0).Rows.Count - 1
                ' A row needs special handling when it is the last row or when the page is nearly
                ' full (Pline of 29 or more). With a single page, or when the page still has room,
                ' the last row jumps straight to the blank padding. Otherwise a continuation footer
                ' and a repeated header are written.
                If maxcount = rowctr + 1 Or (Pline >= 29) Then
                    ' This branch prints the row and adds its amounts itself before jumping to
                    ' Line1. The jump skips the additions after End If, so no row is counted
                    ' twice.
                    If CInt(kcnt) + 1 = 1 Or (maxcount = rowctr + 1 And Pline < 29) Then
                        stritems(i) = ks002Lib.TxtL(rowctr + 1, 3) + " " + ks002Lib.TxtL(ds.Tables(0).Rows(rowctr).ItemArray(2), 7) + " " + ks002Lib.TxtL(ds.Tables(0).Rows(rowctr).ItemArray(3), 40) + " " + ks002Lib.TxtR(VB6.Format(ds.Tables(0).Rows(rowctr).ItemArray(4).ToString, "0.00"), 10) + " " + ks002Lib.TxtR(VB6.Format(ds.Tables(0).Rows(rowctr).ItemArray(5).ToString, "0.00"), 11)
                        i = i + 1
                        Pline = Pline + 1
                        total += (ds.Tables(0).Rows(rowctr).ItemArray(5))
                        Passtotal += (ds.Tables(0).Rows(rowctr).ItemArray(4))
                        GoTo Line1
                    Else
                        If maxcount = rowctr Then
                            GoTo Line1
                        End If
                        ' Worked case with 20 rows: rows 1 to 17 take Pline from 12 to 29. Row 18
                        ' then gets this footer with page number 1 and a form feed. The header is
                        ' repeated and row 18 printed, and row 20 is the last row and jumps to the
                        ' padding.
                        stritems(i) = "Z---------------------------------------------------------------------------------" & Str(k) & " Contd..." & Chr(12)
                        i = i + 1
                        Pline = Pline + 1
                        k = k + 1

                        ' The extra increment leaves one unset array entry, which is written as an
                        ' empty line. Pline restarts at 4 for the new page.
                        i = i + 1
                        Pline = 4
                        stritems(i) = "----------------------------------------------------------------------------------"
                        i = i + 1
                        Pline = Pline + 1
                        stritems(i) = "#   GRNNo.  Party Name                                 Bill Amt    Pass Amt       "
                        i = i + 1
                        Pline = Pline + 1
                        stritems(i) = "----------------------------------------------------------------------------------"
                        i = i + 1
                        Pline = Pline + 1
                        stritems(i) = ks002Lib.TxtL(rowctr + 1, 3) + " " + ks002Lib.TxtL(ds.Tables(0).Rows(rowctr).ItemArray(2), 7) + " " + ks002Lib.TxtL(ds.Tables(0).Rows(rowctr).ItemArray(3), 40) + " " + ks002Lib.TxtR(VB6.Format(ds.Tables(0).Rows(rowctr).ItemArray(4).ToString, "0.00"), 10) + " " + ks002Lib.TxtR(VB6.Format(ds.Tables(0).Rows(rowctr).ItemArray(5).ToString, "0.00"), 11)

                        i = i + 1
                        Pline = Pline + 1
                    End If
                Else
                    stritems(i) = ks002Lib.TxtL(rowctr + 1, 3) + " " + ks002Lib.TxtL(ds.Tables(0).Rows(rowctr).ItemArray(2), 7) + " " + ks002Lib.TxtL(ds.Tables(0).Rows(rowctr).ItemArray(3), 40) + " " + ks002Lib.TxtR(VB6.Format(ds.Tables(0).Rows(rowctr).ItemArray(4).ToString, "0.00"), 10) + " " + ks002Lib.TxtR(VB6.Format(ds.Tables(0).Rows(rowctr).ItemArray(5).ToString, "0.00"), 11)

                    i = i + 1
                    Pline = Pline + 1
                End If
                total += (ds.Tables(0).Rows(rowctr).ItemArray(5))
                Passtotal += (ds.Tables(0).Rows(rowctr).ItemArray(4))
            Next
            ' The padding is reached either through the Line1 jump or when Pline is below 18 after
            ' the loop. It writes 30 − Pline blank lines; for example, Pline 9 gets 21 blanks and
            ' ends at 30. Above 29, no blanks are written.
            If Pline < 18 Then
Line1:          For k1 As Integer = Pline To 29
                    stritems(i) = ""
                    i = i + 1
                    Pline = Pline + 1
                Next
            End If

            stritems(i) = "----------------------------------------------------------------------------------"
            i = i + 1
            Pline = Pline + 1
            ' Both totals are formatted to two decimals and right-aligned to the same widths (10
            ' and 11) as the row amounts, so they line up under their columns.
            stritems(i) = "Total Amount Rs.       " + Space(30) + ks002Lib.TxtR(VB6.Format(Passtotal.ToString(), "0.00"), 10) & " " + ks002Lib.TxtR(VB6.Format(total.ToString(), "0.00"), 11)
            i = i + 1
            Pline = Pline + 1

            stritems(i) = "----------------------------------------------------------------------------------" & Chr(12)
            i = i + 1
            Pline = Pline + 1

            ' The array is trimmed to i+1 entries, so the last, unset entry becomes a trailing
            ' empty line.
            ReDim Preserve stritems(i)
            i = 0
            Pline = 0
            ' The folder C:\Temp1 must already exist. If it does not, the StreamWriter throws, and
            ' the catch below shows the exception.
            Const Newfile As String = "C:\Temp1\GRNENC Detail.txt"
            If IO.File.Exists(Newfile) = True Then
                IO.File.WriteAllLines(Newfile, stritems)
            Else
                Dim sw As New System.IO.StreamWriter(Newfile)
                sw.Close()
                IO.File.WriteAllLines(Newfile, stritems)
            End If

            ' The external program gets the file path followed by ",,,0" as its argument string.
            ' The form does not wait for it to finish.
            Process.Start("C:\Temp1\dpnt.exe", Newfile & ",,,0")

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub
End Class
End Namespace
