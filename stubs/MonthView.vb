' Stand-in for the VB6 MonthView ActiveX control (AxMSComCtl2), which does not run here: a month
' calendar whose DateClick event hands over the day clicked.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace AxMSComCtl2
    Public Class DMonthViewEvents_DateClickEvent
        Public dateClicked As Date

        Public Sub New(ByVal dateClicked As Date)
            Me.dateClicked = dateClicked
        End Sub
    End Class

    Public Delegate Sub DMonthViewEvents_DateClickEventHandler(ByVal sender As Object, ByVal e As DMonthViewEvents_DateClickEvent)

    Public Class AxMonthView
        Inherits MonthCalendar
        Implements ISupportInitialize

        Public OcxState As AxHost.State
        Public Event DateClick As DMonthViewEvents_DateClickEventHandler

        Public Sub New()
            MaxSelectionCount = 1
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnDateSelected(ByVal e As DateRangeEventArgs)
            MyBase.OnDateSelected(e)
            RaiseEvent DateClick(Me, New DMonthViewEvents_DateClickEvent(e.Start))
        End Sub
    End Class
End Namespace
