' Shows a read-only help window for fee schedule settings, built entirely in code with no designer
' file. The constructor adds a header panel and a footer panel with a Close button, then a
' RichTextBox filled with fixed help text from a StringBuilder. The order in which controls are
' added and brought to front decides how docking shares the space. A Resize handler keeps the
' Close button centred in the footer. The text is static, and nothing here reads or checks the
' settings it describes.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Text

Public Class frmFeeScheduleHelp
    Inherits Form

    Public Sub New()
        Me.Text = "Fee Schedule Settings Help"
        Me.Size = New Size(750, 700)
        ' CenterParent positions the form over its owner only when one exists, as when it is
        ' opened with ShowDialog and an owner.
        Me.StartPosition = FormStartPosition.CenterParent
        Me.FormBorderStyle = FormBorderStyle.SizableToolWindow
        Me.BackColor = Color.White
        ' Child controls inherit this font unless they set their own, as the header label, the
        ' button and the text box all do.
        Me.Font = New Font("Segoe UI", 9.5F)

        ' Header
        Dim headerPanel As New Panel With {
            .Dock = DockStyle.Top,
            .Height = 55,
            .BackColor = Color.SteelBlue
        }
        Dim lblHeader As New Label With {
            .Text = "Fee Schedule Settings Guide (요율 설정 가이드)",
            .ForeColor = Color.White,
            .Font = New Font("Segoe UI", 12, FontStyle.Bold),
            .Dock = DockStyle.Fill,
            .TextAlign = ContentAlignment.MiddleCenter
        }
        headerPanel.Controls.Add(lblHeader)
        ' The header is added first, so it sits at the front of the z-order and is docked after
        ' controls added later.
        Me.Controls.Add(headerPanel)

        ' Footer
        Dim footerPanel As New Panel With {
            .Dock = DockStyle.Bottom,
            .Height = 50,
            .BackColor = Color.WhiteSmoke
        }
        ' The fixed X of 325 centres the 100-pixel button only while the footer is 750 wide; after
        ' that, the Resize handler below takes over.
        Dim btnClose As New Button With {
            .Text = "Close",
            .Width = 100,
            .Height = 32,
            .BackColor = Color.DarkGray,
            .ForeColor = Color.White,
            .FlatStyle = FlatStyle.Flat,
            .Font = New Font("Segoe UI", 9.5F, FontStyle.Bold),
            .Location = New Point(325, 9),
            .Cursor = Cursors.Hand
        }
        btnClose.FlatAppearance.BorderSize = 0
        ' The relaxed delegate lets the parameterless Close method handle Click, so clicking
        ' closes the form directly.
        AddHandler btnClose.Click, AddressOf Me.Close
        footerPanel.Controls.Add(btnClose)
        ' The footer is docked to the bottom before the fill area is added, so it keeps its
        ' 50-pixel strip.
        Me.Controls.Add(footerPanel)

        ' Content
        Dim rtb As New RichTextBox With {
            .Dock = DockStyle.Fill,
            .ReadOnly = True,
            .BorderStyle = BorderStyle.None,
            .BackColor = Color.White,
            .Font = New Font("Consolas", 10),
            .ScrollBars = RichTextBoxScrollBars.Vertical
        }
        ' SelectAll runs while the box is still empty, so the indents below apply to the selection
        ' at its initial position before the help text is assigned.
        rtb.SelectAll()
        rtb.SelectionIndent = 15
        rtb.SelectionRightIndent = 15

        ' The text relies on the monospaced Consolas font set above, so that indented continuation
        ' lines stay aligned under their bullet.
        Dim sb As New StringBuilder()
        sb.AppendLine("==========================================================================")
        sb.AppendLine("                 FEE SCHEDULE (요율 설정) 상세 도움말")
        sb.AppendLine("==========================================================================")
        sb.AppendLine()
        sb.AppendLine("1. 보관료 방식 및 정책 설정 (Storage Configs)")
        sb.AppendLine("--------------------------------------------------------------------------")
        sb.AppendLine("  • StorageMethod (보관료 계산 방식)")
        sb.AppendLine("    - Rate = 1 : 일일 계산 방식 (Daily)")
        sb.AppendLine("                 매일 재고 일수 기준으로 보관료 부과.")
        sb.AppendLine("    - Rate = 2 : 월간 전/반월 분할 방식 (Monthly Half)")
        sb.AppendLine("                 1~15일 입고는 월 전체 요율, 16일 이후 입고는 반월 요율(50%).")
        ' Method 3 is marked as the default in the help text only; no code in this form applies or
        ' checks that default.
        sb.AppendLine("    - Rate = 3 : 월간 이월+당월 입고 방식 (기본값)")
        sb.AppendLine("                 이월 및 신규 입고 물량 전체를 한 달 보관료로 청구.")
        sb.AppendLine()
        sb.AppendLine("  • StorageFreeDays")
        sb.AppendLine("    - 일일 계산(Method 1) 적용 시 최초 무료 보관 일수 (예: 30, 45)")
        sb.AppendLine()
        sb.AppendLine("  • StorageFirstMonthFree")
        sb.AppendLine("    - 1로 설정 시 첫 달 신규 입고 물량 보관료 면제.")
        sb.AppendLine()
        sb.AppendLine("  • MonthlyMinimumCharge")
        sb.AppendLine("    - 월 최소 보관료 보장 금액 (예: 500.00)")
        sb.AppendLine()
        sb.AppendLine()
        sb.AppendLine("2. 보관료 요율 (Storage Rates)")
        sb.AppendLine("--------------------------------------------------------------------------")
        sb.AppendLine("  • 월간 보관 요율")
        sb.AppendLine("    - StorageDryPalletMonth / StorageFreshPalletMonth / StorageFrozenPalletMonth")
        sb.AppendLine("    - 이월 전용: ...Month_Begin (미설정 시 기본 요율 사용)")
        sb.AppendLine("    - 신규 전용: ...Month_New (미설정 시 기본 요율 사용)")
        sb.AppendLine("    - 반월 전용: ...MonthHalf / ...MonthHalf_New (미설정 시 기본의 50% 자동 적용)")
        sb.AppendLine()
        sb.AppendLine("  • 일일 보관 요율")
        sb.AppendLine("    - StorageDryPalletDay / StorageFreshPalletDay / StorageFrozenPalletDay")
        sb.AppendLine()
        sb.AppendLine()
        sb.AppendLine("3. 입고 핸들링 및 하역비 (Inbound Fees)")
        sb.AppendLine("--------------------------------------------------------------------------")
        sb.AppendLine("  • HandlingInDryPallet / HandlingInFreshPallet / HandlingInFrozenPallet")
        sb.AppendLine("    - 입고 파렛당 핸들링 비용")
        sb.AppendLine("  • UnloadingContainer20ft / UnloadingContainer40ft")
        sb.AppendLine("    - 컨테이너당 수동 하역비")
        sb.AppendLine("  • UnloadingHour")
        sb.AppendLine("    - 시간당 수동 하역 공임")
        sb.AppendLine("  • LabourHour")
        sb.AppendLine("    - 추가 라벨링 등 일반 작업 시간당 공임")
        sb.AppendLine()
        sb.AppendLine()
        sb.AppendLine("4. 출고 핸들링 및 피킹 (Outbound Fees)")
        sb.AppendLine("--------------------------------------------------------------------------")
        sb.AppendLine("  • HandlingOutDryPallet / HandlingOutFreshPallet / HandlingOutFrozenPallet")
        sb.AppendLine("    - 출고 파렛당 핸들링 비용")
        sb.AppendLine("  • HandlingOutCase")
        sb.AppendLine("    - 낱개 케이스 출고 시 박스당 핸들링 비용")
        sb.AppendLine()
        sb.AppendLine("  • CasePickMethod (케이스 피킹 계산 알고리즘)")
        ' The three CasePickMethod rules are described here for the user; the picking charge
        ' itself is calculated elsewhere.
        sb.AppendLine("    - Rate = 1 (A방식 - 기본): 마지막 잔량이 다 나갈 때는 피킹 요금 면제.")
        sb.AppendLine("    - Rate = 2 (B방식): 모든 파셜 출고 건 전체 수량에 대해 피킹비 부과.")
        sb.AppendLine("    - Rate = 3 (C방식): A방식과 동일하나, 잔량이 Threshold 미만 시 피킹비 부과.")
        sb.AppendLine()
        sb.AppendLine("  • CasePickThreshold")
        sb.AppendLine("    - Method 3에 사용되는 기준 박스 수 (예: 10)")
        sb.AppendLine()
        sb.AppendLine()
        sb.AppendLine("5. 파렛 사용 및 기타 추가금 (Surcharges)")
        sb.AppendLine("--------------------------------------------------------------------------")
        sb.AppendLine("  • PalletUsageBlue (CHEP 파렛 사용료)")
        sb.AppendLine("  • PalletUsageWhite (일반 나무 파렛 사용료)")
        sb.AppendLine("  • DocumentationFee (서류 작성비)")
        sb.AppendLine("  • CancellationCharge (주문 취소 수수료)")
        sb.AppendLine("  • UrgentOrderFee (긴급 주문 수수료)")
        sb.AppendLine("  • PictureFee (사진 촬영 대행료)")
        sb.AppendLine()
        sb.AppendLine()
        sb.AppendLine("6. 운송 및 배송료 (Delivery & Fuel)")
        sb.AppendLine("--------------------------------------------------------------------------")
        sb.AppendLine("  • BRARILIN_Delivery_Trip (회당 배송료)")
        sb.AppendLine("  • BRARILIN_Delivery_Day (일당 용차비)")
        sb.AppendLine("  • FuelSurchargeDay (일당 유류할증료)")
        sb.AppendLine()
        sb.AppendLine("==========================================================================")

        ' The text is assigned once and the box is ReadOnly, so the user can scroll and copy the
        ' text but cannot change it.
        rtb.Text = sb.ToString()
        Me.Controls.Add(rtb)
        ' WinForms docks controls in reverse z-order. Bringing the Fill box to the front makes it
        ' dock last, so it takes only the space left between header and footer instead of lying
        ' underneath them.
        rtb.BringToFront()

        AddHandler Me.Resize, Sub()
                                  ' Integer division keeps the left edge whole. With a footer 800
                                  ' wide, (800 - 100) \ 2 = 350. With a footer 750 wide, the
                                  ' result is 325, matching the starting position.
                                  btnClose.Left = (footerPanel.Width - btnClose.Width) \ 2
                              End Sub
    End Sub
End Class
