''' <summary>
''' Builds one input row for each SQL parameter in the public _params array and writes the entered
''' values back into that same array. The caller fills _params and calls PopulateParams, which lays
''' out a label and an input for each parameter; a False result means no input exists. On OK, each
''' input is matched to its parameter through its PARAM-plus-index name and its Tag index. Escape or
''' Cancel closes the form with Cancel and leaves the values untouched.
''' </summary>
Public Class frmReportParams
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' Shared with the caller: it is filled before PopulateParams, and on OK its Value properties
    ''' are overwritten in place, so the caller reads the results from the same array.
    ''' </summary>
    Public _params() As System.Data.SqlClient.SqlParameter
    Private Sub frmReportParams_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(Keys.Escape) Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Walks every parameter index, not just the ones that got an input; with @VersRequest at
        ' index 0, for example, no PARAM0 exists, so the Else branch sets it to DBNull.
        For lngCount As Integer = 0 To _params.Length - 1
            Dim ctlTemp As Control = Nothing
            ' Linear search by name over all cells, labels included; labels are created without a
            ' Name, so they never match.
            For lngCount1 As Integer = 0 To Me.TableLayoutPanel2.Controls.Count - 1
                If Me.TableLayoutPanel2.Controls.Item(lngCount1).Name = "PARAM" & lngCount.ToString Then
                    ctlTemp = Me.TableLayoutPanel2.Controls.Item(lngCount1)
                    Exit For
                End If
            Next
            If Not IsNothing(ctlTemp) Then
                ' Compares the exact runtime type name, so a subclass of TextBox or DateTimePicker
                ' would match neither case and leave its parameter unchanged.
                Select Case ctlTemp.GetType.ToString
                    Case "System.Windows.Forms.TextBox"
                        ' Blank or whitespace-only text is sent as DBNull rather than as an empty
                        ' string; other text is trimmed first.
                        If CType(ctlTemp, TextBox).Text.Trim <> "" Then
                            ' Tag holds the parameter index set in PopulateParams, so it equals
                            ' lngCount here.
                            _params(CType(ctlTemp, TextBox).Tag).Value = CType(ctlTemp, TextBox).Text.Trim
                        Else
                            _params(CType(ctlTemp, TextBox).Tag).Value = DBNull.Value
                        End If
                    Case "System.Windows.Forms.DateTimePicker"
                        _params(CType(ctlTemp, DateTimePicker).Tag).Value = CType(ctlTemp, DateTimePicker).Value
                End Select
            Else
                _params(lngCount).Value = DBNull.Value
            End If
        Next
        ' Setting DialogResult before closing tells a ShowDialog caller whether _params now holds
        ' user values.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Public Function PopulateParams() As Boolean
        Dim lngCount2 As Integer
        ' Starts from one row; each input adds a row and a trailing filler adds one more, so n
        ' inputs end with n + 2 rows.
        Me.TableLayoutPanel2.RowCount = 1
        ' The designer's two row styles go, so row n is the nth input's fixed row.
        Me.TableLayoutPanel2.RowStyles.Clear()
        ' Lets Controls.Add grow the table instead of failing when the cells run out.
        Me.TableLayoutPanel2.GrowStyle = TableLayoutPanelGrowStyle.AddRows
        For lngCount As Integer = 0 To _params.Length - 1
            ' Case-insensitive match; a skipped parameter gets no row and does not advance
            ' lngCount2, so rows are numbered by shown inputs while control names keep the
            ' parameter index.
            If _params(lngCount).ParameterName.ToUpper <> "@VERSREQUEST" Then
                Dim lblTextBox1 As New Label
                ' Drops the first character, normally the @ prefix, and turns underscores into
                ' spaces, so @Start_Date shows as Start Date.
                lblTextBox1.Text = _params(lngCount).ParameterName.Substring(1)
                lblTextBox1.Text = lblTextBox1.Text.Replace("_", " ")
                lblTextBox1.Size = New System.Drawing.Point(20, 400)
                lblTextBox1.AutoSize = True
                lblTextBox1.Anchor = AnchorStyles.Left
                Select Case _params(lngCount).SqlDbType
                    Case SqlDbType.DateTime, SqlDbType.SmallDateTime
                        Dim dtpTextBox1 As New DateTimePicker
                        ' Name and Tag both carry the parameter index, which btnOK_Click relies on
                        ' to find the control and the parameter it fills.
                        dtpTextBox1.Name = "PARAM" & lngCount.ToString
                        dtpTextBox1.Tag = lngCount
                        ' The range runs from a fixed minimum up to today and the value starts at
                        ' today, so future dates cannot be picked.
                        dtpTextBox1.MaxDate = DateTime.Now.Date
                        dtpTextBox1.MinDate = #1/1/2000#
                        dtpTextBox1.Value = DateTime.Now.Date
                        dtpTextBox1.Size = New Size(180, 20)
                        dtpTextBox1.Anchor = AnchorStyles.Left
                        Me.TableLayoutPanel2.RowCount = Me.TableLayoutPanel2.RowCount + 1
                        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
                        Me.TableLayoutPanel2.Controls.Add(lblTextBox1)
                        Me.TableLayoutPanel2.Controls.Add(dtpTextBox1)
                        ' lngCount2, not lngCount, picks the row, so skipped parameters leave no
                        ' gaps.
                        Me.TableLayoutPanel2.SetRow(lblTextBox1, lngCount2)
                        Me.TableLayoutPanel2.SetRow(dtpTextBox1, lngCount2)
                        Me.TableLayoutPanel2.SetColumn(lblTextBox1, 0)
                        Me.TableLayoutPanel2.SetColumn(dtpTextBox1, 1)
                    Case Else
                        Dim txtTextBox1 As New TextBox
                        txtTextBox1.Name = "PARAM" & lngCount.ToString
                        txtTextBox1.Text = ""
                        ' Limits typing to the parameter's declared Size; a Size of 0 leaves the
                        ' box without a practical limit.
                        txtTextBox1.MaxLength = _params(lngCount).Size
                        txtTextBox1.Tag = lngCount
                        txtTextBox1.Size = New Size(180, 20)
                        txtTextBox1.Anchor = AnchorStyles.Left
                        Me.TableLayoutPanel2.RowCount = Me.TableLayoutPanel2.RowCount + 1
                        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
                        Me.TableLayoutPanel2.Controls.Add(lblTextBox1)
                        Me.TableLayoutPanel2.Controls.Add(txtTextBox1)
                        Me.TableLayoutPanel2.SetRow(lblTextBox1, lngCount2)
                        Me.TableLayoutPanel2.SetRow(txtTextBox1, lngCount2)
                        Me.TableLayoutPanel2.SetColumn(lblTextBox1, 0)
                        Me.TableLayoutPanel2.SetColumn(txtTextBox1, 1)
                End Select
                lngCount2 = lngCount2 + 1
            Else 'so we cannot change the version request
            End If
        Next
        ' The final percent row takes the leftover height, so the fixed 42-pixel input rows stay
        ' packed at the top.
        If lngCount2 > 0 Then
            Me.TableLayoutPanel2.RowCount = Me.TableLayoutPanel2.RowCount + 1
            Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
            If Me.TableLayoutPanel2.Controls.Count > 0 Then
                ' Item(1) is the first input, because each row adds its label first and then its
                ' input.
                Me.TableLayoutPanel2.Controls.Item(1).Focus()
            End If
            Return True
        Else
            ' False means every parameter was skipped, so there is nothing for the user to fill
            ' in.
            Return False
        End If
    End Function
End Class
