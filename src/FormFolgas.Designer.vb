<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormFolgas
    Inherits DevExpress.XtraEditors.XtraForm

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim PushTransition1 As DevExpress.Utils.Animation.PushTransition = New DevExpress.Utils.Animation.PushTransition()
        Dim DailyPrintStyle1 As DevExpress.XtraScheduler.Printing.DailyPrintStyle = New DevExpress.XtraScheduler.Printing.DailyPrintStyle()
        Dim WeeklyPrintStyle1 As DevExpress.XtraScheduler.Printing.WeeklyPrintStyle = New DevExpress.XtraScheduler.Printing.WeeklyPrintStyle()
        Dim MonthlyPrintStyle1 As DevExpress.XtraScheduler.Printing.MonthlyPrintStyle = New DevExpress.XtraScheduler.Printing.MonthlyPrintStyle()
        Dim TriFoldPrintStyle1 As DevExpress.XtraScheduler.Printing.TriFoldPrintStyle = New DevExpress.XtraScheduler.Printing.TriFoldPrintStyle()
        Dim CalendarDetailsPrintStyle1 As DevExpress.XtraScheduler.Printing.CalendarDetailsPrintStyle = New DevExpress.XtraScheduler.Printing.CalendarDetailsPrintStyle()
        Dim MemoPrintStyle1 As DevExpress.XtraScheduler.Printing.MemoPrintStyle = New DevExpress.XtraScheduler.Printing.MemoPrintStyle()
        Dim TimeRuler1 As DevExpress.XtraScheduler.TimeRuler = New DevExpress.XtraScheduler.TimeRuler()
        Dim TimeRuler2 As DevExpress.XtraScheduler.TimeRuler = New DevExpress.XtraScheduler.TimeRuler()
        Dim TimeRuler3 As DevExpress.XtraScheduler.TimeRuler = New DevExpress.XtraScheduler.TimeRuler()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormFolgas))
        Me.WorkspaceManager1 = New DevExpress.Utils.WorkspaceManager()
        Me.RibbonPage2 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup5 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup4 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageCategory1 = New DevExpress.XtraBars.Ribbon.RibbonPageCategory()
        Me.RibbonPage3 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup9 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageCategory2 = New DevExpress.XtraBars.Ribbon.RibbonPageCategory()
        Me.SchedulerControl1 = New DevExpress.XtraScheduler.SchedulerControl()
        Me.SchedulerStorage1 = New DevExpress.XtraScheduler.SchedulerStorage(Me.components)
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.lblTitle = New DevExpress.XtraEditors.LabelControl()
        Me.btnFechar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAtualizar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnGravar = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.SchedulerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SchedulerStorage1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WorkspaceManager1
        '
        Me.WorkspaceManager1.TargetControl = Me
        Me.WorkspaceManager1.TransitionType = PushTransition1
        '
        'RibbonPage2
        '
        Me.RibbonPage2.Name = "RibbonPage2"
        resources.ApplyResources(Me.RibbonPage2, "RibbonPage2")
        '
        'RibbonPageGroup5
        '
        Me.RibbonPageGroup5.Name = "RibbonPageGroup5"
        resources.ApplyResources(Me.RibbonPageGroup5, "RibbonPageGroup5")
        '
        'RibbonPageGroup4
        '
        Me.RibbonPageGroup4.Name = "RibbonPageGroup4"
        resources.ApplyResources(Me.RibbonPageGroup4, "RibbonPageGroup4")
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        resources.ApplyResources(Me.RibbonPageGroup3, "RibbonPageGroup3")
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        resources.ApplyResources(Me.RibbonPageGroup2, "RibbonPageGroup2")
        '
        'RibbonPageCategory1
        '
        Me.RibbonPageCategory1.Name = "RibbonPageCategory1"
        Me.RibbonPageCategory1.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage2})
        resources.ApplyResources(Me.RibbonPageCategory1, "RibbonPageCategory1")
        '
        'RibbonPage3
        '
        Me.RibbonPage3.Name = "RibbonPage3"
        resources.ApplyResources(Me.RibbonPage3, "RibbonPage3")
        '
        'RibbonPageGroup9
        '
        Me.RibbonPageGroup9.Name = "RibbonPageGroup9"
        resources.ApplyResources(Me.RibbonPageGroup9, "RibbonPageGroup9")
        '
        'RibbonPageCategory2
        '
        Me.RibbonPageCategory2.Name = "RibbonPageCategory2"
        Me.RibbonPageCategory2.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage3})
        resources.ApplyResources(Me.RibbonPageCategory2, "RibbonPageCategory2")
        '
        'SchedulerControl1
        '
        Me.SchedulerControl1.ActiveViewType = DevExpress.XtraScheduler.SchedulerViewType.Month
        resources.ApplyResources(Me.SchedulerControl1, "SchedulerControl1")
        Me.SchedulerControl1.Appearance.AdditionalHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Appearance.AdditionalHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Appearance.AdditionalHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Appearance.AlternateAdditionalHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Appearance.AlternateAdditionalHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Appearance.AlternateAdditionalHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Appearance.AlternateHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Appearance.AlternateHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Appearance.AlternateHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Appearance.AlternateHeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Appearance.AlternateHeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Appearance.AlternateHeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Appearance.Appointment.Font = CType(resources.GetObject("SchedulerControl1.Appearance.Appointment.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Appearance.Appointment.Options.UseFont = True
        Me.SchedulerControl1.Appearance.HeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Appearance.HeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Appearance.HeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Appearance.HeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Appearance.HeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Appearance.HeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Appearance.NavigationButton.Font = CType(resources.GetObject("SchedulerControl1.Appearance.NavigationButton.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Appearance.NavigationButton.Options.UseFont = True
        Me.SchedulerControl1.Appearance.NavigationButtonDisabled.Font = CType(resources.GetObject("SchedulerControl1.Appearance.NavigationButtonDisabled.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Appearance.NavigationButtonDisabled.Options.UseFont = True
        Me.SchedulerControl1.Appearance.ResourceHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Appearance.ResourceHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Appearance.ResourceHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Appearance.ResourceHeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Appearance.ResourceHeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Appearance.ResourceHeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Appearance.Selection.BackColor = CType(resources.GetObject("SchedulerControl1.Appearance.Selection.BackColor"), System.Drawing.Color)
        Me.SchedulerControl1.Appearance.Selection.Font = CType(resources.GetObject("SchedulerControl1.Appearance.Selection.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Appearance.Selection.Options.UseBackColor = True
        Me.SchedulerControl1.Appearance.Selection.Options.UseFont = True
        Me.SchedulerControl1.DataStorage = Me.SchedulerStorage1
        Me.SchedulerControl1.LookAndFeel.SkinName = "Office 2016 Colorful"
        Me.SchedulerControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.SchedulerControl1.Name = "SchedulerControl1"
        Me.SchedulerControl1.OptionsBehavior.ShowRemindersForm = False
        Me.SchedulerControl1.OptionsRangeControl.AllowChangeActiveView = False
        Me.SchedulerControl1.OptionsView.FirstDayOfWeek = DevExpress.XtraScheduler.FirstDayOfWeek.Sunday
        DailyPrintStyle1.AppointmentFont = New System.Drawing.Font("Century Gothic", 9.75!)
        DailyPrintStyle1.HeadingsFont = New System.Drawing.Font("Century Gothic", 9.75!)
        WeeklyPrintStyle1.AppointmentFont = New System.Drawing.Font("Century Gothic", 9.75!)
        WeeklyPrintStyle1.HeadingsFont = New System.Drawing.Font("Century Gothic", 9.75!)
        MonthlyPrintStyle1.AppointmentFont = New System.Drawing.Font("Century Gothic", 9.75!)
        MonthlyPrintStyle1.HeadingsFont = New System.Drawing.Font("Century Gothic", 9.75!)
        TriFoldPrintStyle1.AppointmentFont = New System.Drawing.Font("Century Gothic", 9.75!)
        TriFoldPrintStyle1.HeadingsFont = New System.Drawing.Font("Century Gothic", 9.75!)
        CalendarDetailsPrintStyle1.AppointmentFont = New System.Drawing.Font("Century Gothic", 9.75!)
        CalendarDetailsPrintStyle1.HeadingsFont = New System.Drawing.Font("Century Gothic", 9.75!)
        MemoPrintStyle1.AppointmentFont = New System.Drawing.Font("Century Gothic", 9.75!)
        MemoPrintStyle1.HeadingsFont = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.SchedulerControl1.PrintStyles.Add(DailyPrintStyle1)
        Me.SchedulerControl1.PrintStyles.Add(WeeklyPrintStyle1)
        Me.SchedulerControl1.PrintStyles.Add(MonthlyPrintStyle1)
        Me.SchedulerControl1.PrintStyles.Add(TriFoldPrintStyle1)
        Me.SchedulerControl1.PrintStyles.Add(CalendarDetailsPrintStyle1)
        Me.SchedulerControl1.PrintStyles.Add(MemoPrintStyle1)
        Me.SchedulerControl1.Start = New Date(2017, 7, 2, 0, 0, 0, 0)
        Me.SchedulerControl1.ToolTipController = Me.ToolTipController1
        Me.SchedulerControl1.Views.AgendaView.Appearance.AdditionalHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.AgendaView.Appearance.AdditionalHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.AgendaView.Appearance.AdditionalHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.AgendaView.Appearance.AlternateAdditionalHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.AgendaView.Appearance.AlternateAdditionalHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.AgendaView.Appearance.AlternateAdditionalHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.AgendaView.Appearance.AlternateHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.AgendaView.Appearance.AlternateHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.AgendaView.Appearance.AlternateHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.AgendaView.Appearance.AlternateHeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Views.AgendaView.Appearance.AlternateHeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.AgendaView.Appearance.AlternateHeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Views.AgendaView.Appearance.Appointment.Font = CType(resources.GetObject("SchedulerControl1.Views.AgendaView.Appearance.Appointment.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.AgendaView.Appearance.Appointment.Options.UseFont = True
        Me.SchedulerControl1.Views.AgendaView.Appearance.HeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.AgendaView.Appearance.HeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.AgendaView.Appearance.HeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.AgendaView.Appearance.HeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Views.AgendaView.Appearance.HeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.AgendaView.Appearance.HeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Views.AgendaView.Appearance.NavigationButton.Font = CType(resources.GetObject("SchedulerControl1.Views.AgendaView.Appearance.NavigationButton.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.AgendaView.Appearance.NavigationButton.Options.UseFont = True
        Me.SchedulerControl1.Views.AgendaView.Appearance.NavigationButtonDisabled.Font = CType(resources.GetObject("SchedulerControl1.Views.AgendaView.Appearance.NavigationButtonDisabled.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.AgendaView.Appearance.NavigationButtonDisabled.Options.UseFont = True
        Me.SchedulerControl1.Views.AgendaView.Enabled = False
        Me.SchedulerControl1.Views.DayView.Appearance.AdditionalHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.DayView.Appearance.AdditionalHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.DayView.Appearance.AdditionalHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.DayView.Appearance.AllDayArea.Font = CType(resources.GetObject("SchedulerControl1.Views.DayView.Appearance.AllDayArea.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.DayView.Appearance.AllDayArea.Options.UseFont = True
        Me.SchedulerControl1.Views.DayView.Appearance.AllDayAreaSeparator.Font = CType(resources.GetObject("SchedulerControl1.Views.DayView.Appearance.AllDayAreaSeparator.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.DayView.Appearance.AllDayAreaSeparator.Options.UseFont = True
        Me.SchedulerControl1.Views.DayView.Appearance.AlternateAdditionalHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.DayView.Appearance.AlternateAdditionalHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.DayView.Appearance.AlternateAdditionalHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.DayView.Appearance.AlternateHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.DayView.Appearance.AlternateHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.DayView.Appearance.AlternateHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.DayView.Appearance.AlternateHeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Views.DayView.Appearance.AlternateHeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.DayView.Appearance.AlternateHeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Views.DayView.Appearance.Appointment.Font = CType(resources.GetObject("SchedulerControl1.Views.DayView.Appearance.Appointment.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.DayView.Appearance.Appointment.Options.UseFont = True
        Me.SchedulerControl1.Views.DayView.Appearance.HeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.DayView.Appearance.HeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.DayView.Appearance.HeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.DayView.Appearance.HeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Views.DayView.Appearance.HeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.DayView.Appearance.HeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Views.DayView.Appearance.NavigationButton.Font = CType(resources.GetObject("SchedulerControl1.Views.DayView.Appearance.NavigationButton.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.DayView.Appearance.NavigationButton.Options.UseFont = True
        Me.SchedulerControl1.Views.DayView.Appearance.NavigationButtonDisabled.Font = CType(resources.GetObject("SchedulerControl1.Views.DayView.Appearance.NavigationButtonDisabled.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.DayView.Appearance.NavigationButtonDisabled.Options.UseFont = True
        Me.SchedulerControl1.Views.DayView.Appearance.ResourceHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.DayView.Appearance.ResourceHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.DayView.Appearance.ResourceHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.DayView.Appearance.ResourceHeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Views.DayView.Appearance.ResourceHeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.DayView.Appearance.ResourceHeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Views.DayView.Appearance.SelectedAllDayArea.Font = CType(resources.GetObject("SchedulerControl1.Views.DayView.Appearance.SelectedAllDayArea.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.DayView.Appearance.SelectedAllDayArea.Options.UseFont = True
        Me.SchedulerControl1.Views.DayView.Appearance.Selection.Font = CType(resources.GetObject("SchedulerControl1.Views.DayView.Appearance.Selection.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.DayView.Appearance.Selection.Options.UseFont = True
        Me.SchedulerControl1.Views.DayView.Appearance.TimeRuler.Font = CType(resources.GetObject("SchedulerControl1.Views.DayView.Appearance.TimeRuler.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.DayView.Appearance.TimeRuler.Options.UseFont = True
        Me.SchedulerControl1.Views.DayView.Appearance.TimeRulerHourLine.Font = CType(resources.GetObject("SchedulerControl1.Views.DayView.Appearance.TimeRulerHourLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.DayView.Appearance.TimeRulerHourLine.Options.UseFont = True
        Me.SchedulerControl1.Views.DayView.Appearance.TimeRulerLine.Font = CType(resources.GetObject("SchedulerControl1.Views.DayView.Appearance.TimeRulerLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.DayView.Appearance.TimeRulerLine.Options.UseFont = True
        Me.SchedulerControl1.Views.DayView.Appearance.TimeRulerNowArea.Font = CType(resources.GetObject("SchedulerControl1.Views.DayView.Appearance.TimeRulerNowArea.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.DayView.Appearance.TimeRulerNowArea.Options.UseFont = True
        Me.SchedulerControl1.Views.DayView.Appearance.TimeRulerNowLine.Font = CType(resources.GetObject("SchedulerControl1.Views.DayView.Appearance.TimeRulerNowLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.DayView.Appearance.TimeRulerNowLine.Options.UseFont = True
        Me.SchedulerControl1.Views.DayView.Enabled = False
        Me.SchedulerControl1.Views.DayView.TimeRulers.Add(TimeRuler1)
        Me.SchedulerControl1.Views.FullWeekView.Appearance.AdditionalHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.FullWeekView.Appearance.AdditionalHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.FullWeekView.Appearance.AdditionalHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.FullWeekView.Appearance.AllDayArea.Font = CType(resources.GetObject("SchedulerControl1.Views.FullWeekView.Appearance.AllDayArea.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.FullWeekView.Appearance.AllDayArea.Options.UseFont = True
        Me.SchedulerControl1.Views.FullWeekView.Appearance.AllDayAreaSeparator.Font = CType(resources.GetObject("SchedulerControl1.Views.FullWeekView.Appearance.AllDayAreaSeparator.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.FullWeekView.Appearance.AllDayAreaSeparator.Options.UseFont = True
        Me.SchedulerControl1.Views.FullWeekView.Appearance.AlternateAdditionalHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.FullWeekView.Appearance.AlternateAdditionalHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.FullWeekView.Appearance.AlternateAdditionalHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.FullWeekView.Appearance.AlternateHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.FullWeekView.Appearance.AlternateHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.FullWeekView.Appearance.AlternateHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.FullWeekView.Appearance.AlternateHeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Views.FullWeekView.Appearance.AlternateHeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.FullWeekView.Appearance.AlternateHeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Views.FullWeekView.Appearance.Appointment.Font = CType(resources.GetObject("SchedulerControl1.Views.FullWeekView.Appearance.Appointment.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.FullWeekView.Appearance.Appointment.Options.UseFont = True
        Me.SchedulerControl1.Views.FullWeekView.Appearance.HeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.FullWeekView.Appearance.HeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.FullWeekView.Appearance.HeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.FullWeekView.Appearance.HeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Views.FullWeekView.Appearance.HeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.FullWeekView.Appearance.HeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Views.FullWeekView.Appearance.NavigationButton.Font = CType(resources.GetObject("SchedulerControl1.Views.FullWeekView.Appearance.NavigationButton.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.FullWeekView.Appearance.NavigationButton.Options.UseFont = True
        Me.SchedulerControl1.Views.FullWeekView.Appearance.NavigationButtonDisabled.Font = CType(resources.GetObject("SchedulerControl1.Views.FullWeekView.Appearance.NavigationButtonDisabled.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.FullWeekView.Appearance.NavigationButtonDisabled.Options.UseFont = True
        Me.SchedulerControl1.Views.FullWeekView.Appearance.ResourceHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.FullWeekView.Appearance.ResourceHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.FullWeekView.Appearance.ResourceHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.FullWeekView.Appearance.ResourceHeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Views.FullWeekView.Appearance.ResourceHeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.FullWeekView.Appearance.ResourceHeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Views.FullWeekView.Appearance.SelectedAllDayArea.Font = CType(resources.GetObject("SchedulerControl1.Views.FullWeekView.Appearance.SelectedAllDayArea.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.FullWeekView.Appearance.SelectedAllDayArea.Options.UseFont = True
        Me.SchedulerControl1.Views.FullWeekView.Appearance.Selection.Font = CType(resources.GetObject("SchedulerControl1.Views.FullWeekView.Appearance.Selection.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.FullWeekView.Appearance.Selection.Options.UseFont = True
        Me.SchedulerControl1.Views.FullWeekView.Appearance.TimeRuler.Font = CType(resources.GetObject("SchedulerControl1.Views.FullWeekView.Appearance.TimeRuler.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.FullWeekView.Appearance.TimeRuler.Options.UseFont = True
        Me.SchedulerControl1.Views.FullWeekView.Appearance.TimeRulerHourLine.Font = CType(resources.GetObject("SchedulerControl1.Views.FullWeekView.Appearance.TimeRulerHourLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.FullWeekView.Appearance.TimeRulerHourLine.Options.UseFont = True
        Me.SchedulerControl1.Views.FullWeekView.Appearance.TimeRulerLine.Font = CType(resources.GetObject("SchedulerControl1.Views.FullWeekView.Appearance.TimeRulerLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.FullWeekView.Appearance.TimeRulerLine.Options.UseFont = True
        Me.SchedulerControl1.Views.FullWeekView.Appearance.TimeRulerNowArea.Font = CType(resources.GetObject("SchedulerControl1.Views.FullWeekView.Appearance.TimeRulerNowArea.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.FullWeekView.Appearance.TimeRulerNowArea.Options.UseFont = True
        Me.SchedulerControl1.Views.FullWeekView.Appearance.TimeRulerNowLine.Font = CType(resources.GetObject("SchedulerControl1.Views.FullWeekView.Appearance.TimeRulerNowLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.FullWeekView.Appearance.TimeRulerNowLine.Options.UseFont = True
        Me.SchedulerControl1.Views.FullWeekView.TimeRulers.Add(TimeRuler2)
        Me.SchedulerControl1.Views.GanttView.Appearance.AdditionalHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.GanttView.Appearance.AdditionalHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.GanttView.Appearance.AdditionalHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.GanttView.Appearance.AlternateAdditionalHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.GanttView.Appearance.AlternateAdditionalHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.GanttView.Appearance.AlternateAdditionalHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.GanttView.Appearance.AlternateHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.GanttView.Appearance.AlternateHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.GanttView.Appearance.AlternateHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.GanttView.Appearance.AlternateHeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Views.GanttView.Appearance.AlternateHeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.GanttView.Appearance.AlternateHeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Views.GanttView.Appearance.Appointment.Font = CType(resources.GetObject("SchedulerControl1.Views.GanttView.Appearance.Appointment.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.GanttView.Appearance.Appointment.Options.UseFont = True
        Me.SchedulerControl1.Views.GanttView.Appearance.Dependency.Font = CType(resources.GetObject("SchedulerControl1.Views.GanttView.Appearance.Dependency.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.GanttView.Appearance.Dependency.Options.UseFont = True
        Me.SchedulerControl1.Views.GanttView.Appearance.HeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.GanttView.Appearance.HeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.GanttView.Appearance.HeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.GanttView.Appearance.HeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Views.GanttView.Appearance.HeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.GanttView.Appearance.HeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Views.GanttView.Appearance.NavigationButton.Font = CType(resources.GetObject("SchedulerControl1.Views.GanttView.Appearance.NavigationButton.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.GanttView.Appearance.NavigationButton.Options.UseFont = True
        Me.SchedulerControl1.Views.GanttView.Appearance.NavigationButtonDisabled.Font = CType(resources.GetObject("SchedulerControl1.Views.GanttView.Appearance.NavigationButtonDisabled.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.GanttView.Appearance.NavigationButtonDisabled.Options.UseFont = True
        Me.SchedulerControl1.Views.GanttView.Appearance.ResourceHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.GanttView.Appearance.ResourceHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.GanttView.Appearance.ResourceHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.GanttView.Appearance.ResourceHeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Views.GanttView.Appearance.ResourceHeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.GanttView.Appearance.ResourceHeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Views.GanttView.Appearance.SelectedDependency.Font = CType(resources.GetObject("SchedulerControl1.Views.GanttView.Appearance.SelectedDependency.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.GanttView.Appearance.SelectedDependency.Options.UseFont = True
        Me.SchedulerControl1.Views.GanttView.Appearance.Selection.Font = CType(resources.GetObject("SchedulerControl1.Views.GanttView.Appearance.Selection.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.GanttView.Appearance.Selection.Options.UseFont = True
        Me.SchedulerControl1.Views.GanttView.Enabled = False
        Me.SchedulerControl1.Views.MonthView.Appearance.AdditionalHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.MonthView.Appearance.AdditionalHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.MonthView.Appearance.AdditionalHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.MonthView.Appearance.AlternateAdditionalHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.MonthView.Appearance.AlternateAdditionalHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.MonthView.Appearance.AlternateAdditionalHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.MonthView.Appearance.Appointment.Font = CType(resources.GetObject("SchedulerControl1.Views.MonthView.Appearance.Appointment.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.MonthView.Appearance.Appointment.Options.UseFont = True
        Me.SchedulerControl1.Views.MonthView.Appearance.CellHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.MonthView.Appearance.CellHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.MonthView.Appearance.CellHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.MonthView.Appearance.CellHeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Views.MonthView.Appearance.CellHeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.MonthView.Appearance.CellHeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Views.MonthView.Appearance.HeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.MonthView.Appearance.HeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.MonthView.Appearance.HeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.MonthView.Appearance.HeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Views.MonthView.Appearance.HeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.MonthView.Appearance.HeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Views.MonthView.Appearance.NavigationButton.Font = CType(resources.GetObject("SchedulerControl1.Views.MonthView.Appearance.NavigationButton.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.MonthView.Appearance.NavigationButton.Options.UseFont = True
        Me.SchedulerControl1.Views.MonthView.Appearance.NavigationButtonDisabled.Font = CType(resources.GetObject("SchedulerControl1.Views.MonthView.Appearance.NavigationButtonDisabled.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.MonthView.Appearance.NavigationButtonDisabled.Options.UseFont = True
        Me.SchedulerControl1.Views.MonthView.Appearance.ResourceHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.MonthView.Appearance.ResourceHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.MonthView.Appearance.ResourceHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.MonthView.Appearance.ResourceHeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Views.MonthView.Appearance.ResourceHeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.MonthView.Appearance.ResourceHeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Views.MonthView.Appearance.Selection.Font = CType(resources.GetObject("SchedulerControl1.Views.MonthView.Appearance.Selection.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.MonthView.Appearance.Selection.Options.UseFont = True
        Me.SchedulerControl1.Views.MonthView.Appearance.TodayCellHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.MonthView.Appearance.TodayCellHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.MonthView.Appearance.TodayCellHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.MonthView.Appearance.TodayCellHeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Views.MonthView.Appearance.TodayCellHeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.MonthView.Appearance.TodayCellHeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Views.TimelineView.Appearance.AdditionalHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.TimelineView.Appearance.AdditionalHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.TimelineView.Appearance.AdditionalHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.TimelineView.Appearance.AlternateAdditionalHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.TimelineView.Appearance.AlternateAdditionalHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.TimelineView.Appearance.AlternateAdditionalHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.TimelineView.Appearance.AlternateHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.TimelineView.Appearance.AlternateHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.TimelineView.Appearance.AlternateHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.TimelineView.Appearance.AlternateHeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Views.TimelineView.Appearance.AlternateHeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.TimelineView.Appearance.AlternateHeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Views.TimelineView.Appearance.Appointment.Font = CType(resources.GetObject("SchedulerControl1.Views.TimelineView.Appearance.Appointment.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.TimelineView.Appearance.Appointment.Options.UseFont = True
        Me.SchedulerControl1.Views.TimelineView.Appearance.HeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.TimelineView.Appearance.HeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.TimelineView.Appearance.HeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.TimelineView.Appearance.HeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Views.TimelineView.Appearance.HeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.TimelineView.Appearance.HeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Views.TimelineView.Appearance.NavigationButton.Font = CType(resources.GetObject("SchedulerControl1.Views.TimelineView.Appearance.NavigationButton.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.TimelineView.Appearance.NavigationButton.Options.UseFont = True
        Me.SchedulerControl1.Views.TimelineView.Appearance.NavigationButtonDisabled.Font = CType(resources.GetObject("SchedulerControl1.Views.TimelineView.Appearance.NavigationButtonDisabled.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.TimelineView.Appearance.NavigationButtonDisabled.Options.UseFont = True
        Me.SchedulerControl1.Views.TimelineView.Appearance.ResourceHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.TimelineView.Appearance.ResourceHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.TimelineView.Appearance.ResourceHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.TimelineView.Appearance.ResourceHeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Views.TimelineView.Appearance.ResourceHeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.TimelineView.Appearance.ResourceHeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Views.TimelineView.Appearance.Selection.Font = CType(resources.GetObject("SchedulerControl1.Views.TimelineView.Appearance.Selection.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.TimelineView.Appearance.Selection.Options.UseFont = True
        Me.SchedulerControl1.Views.TimelineView.Enabled = False
        Me.SchedulerControl1.Views.WeekView.Appearance.AdditionalHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.WeekView.Appearance.AdditionalHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WeekView.Appearance.AdditionalHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.WeekView.Appearance.AlternateAdditionalHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.WeekView.Appearance.AlternateAdditionalHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WeekView.Appearance.AlternateAdditionalHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.WeekView.Appearance.Appointment.Font = CType(resources.GetObject("SchedulerControl1.Views.WeekView.Appearance.Appointment.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WeekView.Appearance.Appointment.Options.UseFont = True
        Me.SchedulerControl1.Views.WeekView.Appearance.CellHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.WeekView.Appearance.CellHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WeekView.Appearance.CellHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.WeekView.Appearance.CellHeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Views.WeekView.Appearance.CellHeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WeekView.Appearance.CellHeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Views.WeekView.Appearance.HeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.WeekView.Appearance.HeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WeekView.Appearance.HeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.WeekView.Appearance.HeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Views.WeekView.Appearance.HeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WeekView.Appearance.HeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Views.WeekView.Appearance.NavigationButton.Font = CType(resources.GetObject("SchedulerControl1.Views.WeekView.Appearance.NavigationButton.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WeekView.Appearance.NavigationButton.Options.UseFont = True
        Me.SchedulerControl1.Views.WeekView.Appearance.NavigationButtonDisabled.Font = CType(resources.GetObject("SchedulerControl1.Views.WeekView.Appearance.NavigationButtonDisabled.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WeekView.Appearance.NavigationButtonDisabled.Options.UseFont = True
        Me.SchedulerControl1.Views.WeekView.Appearance.ResourceHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.WeekView.Appearance.ResourceHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WeekView.Appearance.ResourceHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.WeekView.Appearance.ResourceHeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Views.WeekView.Appearance.ResourceHeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WeekView.Appearance.ResourceHeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Views.WeekView.Appearance.Selection.Font = CType(resources.GetObject("SchedulerControl1.Views.WeekView.Appearance.Selection.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WeekView.Appearance.Selection.Options.UseFont = True
        Me.SchedulerControl1.Views.WeekView.Appearance.TodayCellHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.WeekView.Appearance.TodayCellHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WeekView.Appearance.TodayCellHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.WeekView.Appearance.TodayCellHeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Views.WeekView.Appearance.TodayCellHeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WeekView.Appearance.TodayCellHeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Views.WeekView.Enabled = False
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.AdditionalHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.WorkWeekView.Appearance.AdditionalHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.AdditionalHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.AllDayArea.Font = CType(resources.GetObject("SchedulerControl1.Views.WorkWeekView.Appearance.AllDayArea.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.AllDayArea.Options.UseFont = True
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.AllDayAreaSeparator.Font = CType(resources.GetObject("SchedulerControl1.Views.WorkWeekView.Appearance.AllDayAreaSeparator.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.AllDayAreaSeparator.Options.UseFont = True
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.AlternateAdditionalHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.WorkWeekView.Appearance.AlternateAdditionalHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.AlternateAdditionalHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.AlternateHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.WorkWeekView.Appearance.AlternateHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.AlternateHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.AlternateHeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Views.WorkWeekView.Appearance.AlternateHeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.AlternateHeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.Appointment.Font = CType(resources.GetObject("SchedulerControl1.Views.WorkWeekView.Appearance.Appointment.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.Appointment.Options.UseFont = True
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.HeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.WorkWeekView.Appearance.HeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.HeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.HeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Views.WorkWeekView.Appearance.HeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.HeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.NavigationButton.Font = CType(resources.GetObject("SchedulerControl1.Views.WorkWeekView.Appearance.NavigationButton.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.NavigationButton.Options.UseFont = True
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.NavigationButtonDisabled.Font = CType(resources.GetObject("SchedulerControl1.Views.WorkWeekView.Appearance.NavigationButtonDisabled.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.NavigationButtonDisabled.Options.UseFont = True
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.ResourceHeaderCaption.Font = CType(resources.GetObject("SchedulerControl1.Views.WorkWeekView.Appearance.ResourceHeaderCaption.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.ResourceHeaderCaption.Options.UseFont = True
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.ResourceHeaderCaptionLine.Font = CType(resources.GetObject("SchedulerControl1.Views.WorkWeekView.Appearance.ResourceHeaderCaptionLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.ResourceHeaderCaptionLine.Options.UseFont = True
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.SelectedAllDayArea.Font = CType(resources.GetObject("SchedulerControl1.Views.WorkWeekView.Appearance.SelectedAllDayArea.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.SelectedAllDayArea.Options.UseFont = True
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.Selection.Font = CType(resources.GetObject("SchedulerControl1.Views.WorkWeekView.Appearance.Selection.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.Selection.Options.UseFont = True
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.TimeRuler.Font = CType(resources.GetObject("SchedulerControl1.Views.WorkWeekView.Appearance.TimeRuler.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.TimeRuler.Options.UseFont = True
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.TimeRulerHourLine.Font = CType(resources.GetObject("SchedulerControl1.Views.WorkWeekView.Appearance.TimeRulerHourLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.TimeRulerHourLine.Options.UseFont = True
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.TimeRulerLine.Font = CType(resources.GetObject("SchedulerControl1.Views.WorkWeekView.Appearance.TimeRulerLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.TimeRulerLine.Options.UseFont = True
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.TimeRulerNowArea.Font = CType(resources.GetObject("SchedulerControl1.Views.WorkWeekView.Appearance.TimeRulerNowArea.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.TimeRulerNowArea.Options.UseFont = True
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.TimeRulerNowLine.Font = CType(resources.GetObject("SchedulerControl1.Views.WorkWeekView.Appearance.TimeRulerNowLine.Font"), System.Drawing.Font)
        Me.SchedulerControl1.Views.WorkWeekView.Appearance.TimeRulerNowLine.Options.UseFont = True
        Me.SchedulerControl1.Views.WorkWeekView.Enabled = False
        Me.SchedulerControl1.Views.WorkWeekView.TimeRulers.Add(TimeRuler3)
        '
        'SchedulerStorage1
        '
        Me.SchedulerStorage1.EnableReminders = False
        Me.SchedulerStorage1.EnableTimeZones = False
        '
        'ToolTipController1
        '
        Me.ToolTipController1.Appearance.Font = CType(resources.GetObject("ToolTipController1.Appearance.Font"), System.Drawing.Font)
        Me.ToolTipController1.Appearance.Options.UseFont = True
        Me.ToolTipController1.AppearanceTitle.Font = CType(resources.GetObject("ToolTipController1.AppearanceTitle.Font"), System.Drawing.Font)
        Me.ToolTipController1.AppearanceTitle.Options.UseFont = True
        '
        'lblTitle
        '
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.Appearance.Font = CType(resources.GetObject("lblTitle.Appearance.Font"), System.Drawing.Font)
        Me.lblTitle.Appearance.ForeColor = CType(resources.GetObject("lblTitle.Appearance.ForeColor"), System.Drawing.Color)
        Me.lblTitle.Appearance.Options.UseFont = True
        Me.lblTitle.Appearance.Options.UseForeColor = True
        Me.lblTitle.Appearance.Options.UseTextOptions = True
        Me.lblTitle.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.lblTitle.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.lblTitle.Name = "lblTitle"
        '
        'btnFechar
        '
        resources.ApplyResources(Me.btnFechar, "btnFechar")
        Me.btnFechar.Appearance.Font = CType(resources.GetObject("btnFechar.Appearance.Font"), System.Drawing.Font)
        Me.btnFechar.Appearance.Options.UseFont = True
        Me.btnFechar.ImageOptions.Image = CType(resources.GetObject("btnFechar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnFechar.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.RightCenter
        Me.btnFechar.ImageOptions.ImageToTextIndent = 5
        Me.btnFechar.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.btnFechar.Name = "btnFechar"
        '
        'btnAtualizar
        '
        resources.ApplyResources(Me.btnAtualizar, "btnAtualizar")
        Me.btnAtualizar.Appearance.Font = CType(resources.GetObject("btnAtualizar.Appearance.Font"), System.Drawing.Font)
        Me.btnAtualizar.Appearance.Options.UseFont = True
        Me.btnAtualizar.ImageOptions.Image = CType(resources.GetObject("btnAtualizar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAtualizar.Name = "btnAtualizar"
        '
        'btnGravar
        '
        resources.ApplyResources(Me.btnGravar, "btnGravar")
        Me.btnGravar.Appearance.Font = CType(resources.GetObject("btnGravar.Appearance.Font"), System.Drawing.Font)
        Me.btnGravar.Appearance.Options.UseFont = True
        Me.btnGravar.ImageOptions.Image = CType(resources.GetObject("btnGravar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnGravar.Name = "btnGravar"
        '
        'FormFolgas
        '
        Me.AllowMdiBar = True
        Me.Appearance.BackColor = CType(resources.GetObject("FormFolgas.Appearance.BackColor"), System.Drawing.Color)
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CausesValidation = False
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnFechar)
        Me.Controls.Add(Me.btnAtualizar)
        Me.Controls.Add(Me.btnGravar)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.SchedulerControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.LookAndFeel.SkinName = "The Bezier"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Name = "FormFolgas"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.SchedulerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SchedulerStorage1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As Windows.Forms.TextBox
    Friend WithEvents RibbonPage2 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup5 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup4 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup3 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageCategory1 As DevExpress.XtraBars.Ribbon.RibbonPageCategory
    Friend WithEvents RibbonPage3 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup9 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageCategory2 As DevExpress.XtraBars.Ribbon.RibbonPageCategory
    Friend WithEvents WorkspaceManager1 As DevExpress.Utils.WorkspaceManager
    Friend WithEvents SchedulerControl1 As DevExpress.XtraScheduler.SchedulerControl
    Friend WithEvents SchedulerStorage1 As DevExpress.XtraScheduler.SchedulerStorage
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents lblTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnFechar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAtualizar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnGravar As DevExpress.XtraEditors.SimpleButton
End Class
