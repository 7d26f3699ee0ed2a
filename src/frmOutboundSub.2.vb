Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Blob
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Net.Mime.MediaTypeNames
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.OleDb
Imports System.Net.Mail

Partial Public Class frmOutboundSub
    Inherits System.Windows.Forms.Form

    Private Sub frmOutboundSub_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Me.WindowState = FormWindowState.Maximized
        Me.BringToFront()

    End Sub

    Private Sub frmOutboundSub_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If chk_Exit = False Then
            btnCancel_Click(sender, e)
        End If
    End Sub

#Region "Bind Data Cache"
    Public Sub PrebindData()
        Try
            If OutboundDataCache.IsCacheLoaded Then
                ' Temperature combo
                cmbTemp.DisplayMember = "Temperature"
                cmbTemp.ValueMember = "Temperature"
                cmbTemp.DataSource = OutboundDataCache.dtTemp

                ' Owner combo
                cmbOwner.DisplayMember = "CCode"
                cmbOwner.ValueMember = "CCode"
                cmbOwner.DataSource = OutboundDataCache.dtOwner

                ' Consign combo
                cmbConsign.DisplayMember = "CCode"
                cmbConsign.ValueMember = "CCode"
                cmbConsign.DataSource = OutboundDataCache.dtConsign

                ' Payor combo
                cmbPayor.DisplayMember = "CCode"
                cmbPayor.ValueMember = "CCode"
                cmbPayor.DataSource = OutboundDataCache.dtPayor

                ' Carrier combo
                cmbCarrier.DisplayMember = "CCode"
                cmbCarrier.ValueMember = "CCode"
                cmbCarrier.DataSource = OutboundDataCache.dtCarrier
            End If
        Catch ex As Exception
            Debug.WriteLine("Prebind Error: " & ex.Message)
        End Try
    End Sub

#End Region
End Class
