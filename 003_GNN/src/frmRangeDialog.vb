' Fills a begin/end IPv4 range from the chosen local interface, lets the user edit the eight octet
' boxes, and on OK expands the range into an address list for clsSearch. The NetBIOS, DNS-mode and
' thread-count settings go to clsSearch with that list. The search result is kept in m_nodeInfo,
' and the ShowDialog overload hands it back to the caller after the modal loop ends.
Imports System.Net
Imports JalsaTro.NetworkInfo

''' <summary>
''' 検索範囲入力ダイアログ
''' </summary>
Public Class frmRangeDialog

    ''' <summary>
    ''' Stays Nothing until a search in this instance completes.
    ''' </summary>
    Private m_nodeInfo As clsSearch.NodeInfo()

    Public Sub New()

        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim ips As Status.IpStatus() = Status.GetAllIPv4Status
        If ips.Length > 0 Then
            cboTarget.Items.AddRange(ips)
            ' Selecting index 0 raises SelectedIndexChanged, which prefills the range boxes. With
            ' no interfaces the boxes stay empty.
            cboTarget.SelectedIndex = 0
        Else
            MessageBox.Show("ネットワークがみつかりません")
        End If

    End Sub
    ''' <summary>
    ''' nodeInfo receives m_nodeInfo whatever the result, so the caller should check the returned
    ''' DialogResult first.
    ''' </summary>
    Public Overloads Function ShowDialog(ByRef nodeInfo As clsSearch.NodeInfo()) As DialogResult
        Me.Enabled = True
        Dim result As DialogResult = MyBase.ShowDialog
        nodeInfo = m_nodeInfo
        Return result
    End Function

    Private Sub frmRangeDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Empty or non-numeric octet boxes make IPAddress.Parse throw, and the Catch below
            ' reports it.
            Dim beginAddressText As String = txtIPa1.Text & "." & txtIPa2.Text & "." & _
                                        txtIPa3.Text & "." & txtIPa4.Text
            Dim endAddressText As String = txtIPb1.Text & "." & txtIPb2.Text & "." & _
                                        txtIPb3.Text & "." & txtIPb4.Text
            Dim beginAddress As IPAddress = IPAddress.Parse(beginAddressText)
            Dim endAddress As IPAddress = IPAddress.Parse(endAddressText)

            ' Above 12800 hosts the user must confirm. Declining exits without closing, so the
            ' range can still be edited.
            If Calc.GetIpCount(beginAddress, endAddress) > 12800L Then
                Dim Message As String = ""
                Message &= "検索対象のホストが多すぎます。" & vbCrLf
                Message &= "システムが長時間ビジー状態になる可能性があります。" & vbCrLf
                Message &= "続行しますか？"
                If MessageBox.Show(Message, "確認", MessageBoxButtons.YesNo, _
                                   MessageBoxIcon.Information) <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
            End If
            ' Disabled while the search runs so that no second search can be started.
            Me.Enabled = False

            Dim targetAddress As IPAddress() = Calc.GetAllIpFromRange(beginAddress, endAddress)

            Dim s As New clsSearch

            s.IsUseNBT = chkUseNBT.Checked
            If rbHostNormal.Checked Then
                s.UseDnsMethod = clsSearch.NodeInfo.DnsMethod.NormalMethod
            ElseIf rbHostOld.Checked Then
                s.UseDnsMethod = clsSearch.NodeInfo.DnsMethod.OldMethod
            Else
                s.UseDnsMethod = clsSearch.NodeInfo.DnsMethod.NotUse
            End If

            ' A non-numeric thread count makes CInt throw, which also lands in the Catch.
            s.MaxThread = CInt(txtMaxThread.Text)
            s.TargetAddress = targetAddress
            m_nodeInfo = s.SearchStart(Me)

            Me.Enabled = True
            ' Setting DialogResult on a modal form closes it and returns OK to ShowDialog.
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            ' The dialog stays open after an error so the input can be corrected.
            Me.Enabled = True
            MessageBox.Show("エラーが発生しました" & vbCrLf & ex.Message, "確認", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cboTarget_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTarget.SelectedIndexChanged
        Dim selectedStatus As Status.IpStatus = CType(cboTarget.SelectedItem, Status.IpStatus)
        ' The network address fills the begin boxes and the broadcast address fills the end boxes.
        ' Only four bytes are read, which assumes IPv4.
        Dim beginBytes As Byte() = selectedStatus.NetworkAddress.GetAddressBytes
        txtIPa1.Text = beginBytes(0).ToString
        txtIPa2.Text = beginBytes(1).ToString
        txtIPa3.Text = beginBytes(2).ToString
        txtIPa4.Text = beginBytes(3).ToString

        Dim endBytes As Byte() = selectedStatus.BroadcastAddress.GetAddressBytes
        txtIPb1.Text = endBytes(0).ToString
        txtIPb2.Text = endBytes(1).ToString
        txtIPb3.Text = endBytes(2).ToString
        txtIPb4.Text = endBytes(3).ToString
    End Sub

End Class
