' A DevExpress hyperlink label that re-raises the base HyperlinkClick as its own LinkClicked event
' and holds four link color values in plain fields.
Imports System.Drawing

Public Class DJLinkLabel
    Inherits DevExpress.XtraEditors.HyperlinkLabelControl

    Public Event LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs)

    ''' <summary>
    ''' Arguments pass through unchanged, so LinkClicked handlers receive the base event's sender
    ''' and link data.
    ''' </summary>
    Private Sub DJLinkLabel_HyperlinkClick(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles MyBase.HyperlinkClick
        RaiseEvent LinkClicked(sender, e)
    End Sub

    ''' <summary>
    ''' Each color property only stores and returns its field; nothing in this class passes these
    ''' values to the base control's appearance.
    ''' </summary>
    Private mLinkColor As Color
    Public Property LinkColor() As Color
        Get
            Return Me.mLinkColor
        End Get
        Set(ByVal Value As Color)
            Me.mLinkColor = Value
        End Set
    End Property

    Private mVisitedLinkColor As Color
    Public Property VisitedLinkColor() As Color
        Get
            Return Me.mVisitedLinkColor
        End Get
        Set(ByVal Value As Color)
            Me.mVisitedLinkColor = Value
        End Set
    End Property

    Private mDisabledLinkColor As Color
    Public Property DisabledLinkColor() As Color
        Get
            Return Me.mDisabledLinkColor
        End Get
        Set(ByVal Value As Color)
            Me.mDisabledLinkColor = Value
        End Set
    End Property

    Private mActiveLinkColor As Color
    Public Property ActiveLinkColor() As Color
        Get
            Return Me.mActiveLinkColor
        End Get
        Set(ByVal Value As Color)
            Me.mActiveLinkColor = Value
        End Set
    End Property

End Class 'DJLinkLabel
