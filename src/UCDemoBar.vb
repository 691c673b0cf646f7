' Trial banner whose constructor combines two resource managers (local strings for the days-left
' text, the application's for the title) with the licence's remaining days. Its buttons open the
' purchase, site and documentation links, and close hides the container.
Imports System.Resources

Imports LMObjectsFactoryCommon
Imports LMWebCreatorKernelRes11
Imports LMWebCreatorCommon
Imports LMHypAppWRP11

Public Class UCDemoBar
    Private m_pbFont As Font = Nothing

    Private m_lic As CLMLicence

    Private m_ResMan As ResourceManager
    Private m_ResMan2 As ResourceManager

    Private m_lang As String

    Sub New()
        m_ResMan = New ResourceManager("QuaroTor.strings", Me.GetType().Assembly)
        InitializeComponent()

        m_ResMan2 = AppCtx.ResManApp

        m_lang = AppCtx.Lang

        Me.Text = m_ResMan2.GetString("RES_APPNAME")

        m_pbFont = New Font(New FontFamily("Arial"), 16, FontStyle.Regular, GraphicsUnit.Pixel)

        m_lic = KernelCtx.Licence


        ' With no licence the null-conditional yields Nothing and If falls back to 0, giving
        ' prefix, "0", suffix.
        lblDaysLeft.Text = m_ResMan.GetString("RES_DAYSLEFT1") + If(m_lic?.GetDaysLeft(), 0).ToString() + m_ResMan.GetString("RES_DAYSLEFT2")

    End Sub

    Private Sub btnBuyNow_Click(sender As Object, e As EventArgs) Handles btnBuyNow.Click

        Dim url As String
        Dim lang = "us"

        url = VBHelpers.GetBuyNowUrl()

        ' Needs m_lang of two or more characters; only codes starting "fr" switch from "us".
        If (m_lang.Substring(0, 2) = "fr") Then
            lang = "fr"
        End If

        ' Adds a query parameter, e.g. "&countrycode=fr" for French.
        VBHelpers.FireURL(url & "&countrycode=" & lang)
    End Sub

    Private Sub lnkDALSATIX_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkDALSATIX.LinkClicked
        VBHelpers.FireURL(links.DALSATIX_Site)
    End Sub

    Private Sub lnkHelp_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkHelp.LinkClicked
        VBHelpers.FireURL(links.Documentation)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Hides the parent container rather than only this bar.
        Me.Parent.Visible = False
    End Sub
End Class
