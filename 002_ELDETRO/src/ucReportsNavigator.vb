''' <summary>
''' Report area of the home dashboard and control panel: a heading and three report groups
''' (Panel4 manufacturing, Panel6 the sector's own reports, Panel7 the common ones) that
''' SK_ModCpanel.ConfigureCpanelReportNavigator shows, hides and lays out.
''' </summary>
Public Class ucReportsNavigator
End Class
