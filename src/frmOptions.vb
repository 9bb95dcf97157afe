Imports Scheduler
Imports System.Threading
<System.Runtime.InteropServices.ComVisible(True)> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.Security.Permissions.PermissionSet(System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declares the controls of an options window as assembly-visible WithEvents fields, within a
    ''' designer-generated form class that is exposed to COM and carries a FullTrust permission
    ''' demand. Each declaration only reserves a slot: nothing here creates, places or wires a
    ''' control, so each field stays Nothing until code of the class assigns it. Because the fields
    ''' are WithEvents, a method of the class marked with a Handles clause for one of them is
    ''' attached to whatever instance the field holds at that moment. When the field changes, the
    ''' method is detached from the earlier instance.
    ''' </summary>
    Friend WithEvents txtLog42 As System.Windows.Forms.TextBox
    Friend WithEvents txtLog43 As System.Windows.Forms.TextBox
    Friend WithEvents txtLog44 As System.Windows.Forms.TextBox
    Friend WithEvents txtLog41 As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents txtLog32 As System.Windows.Forms.TextBox
    Friend WithEvents txtLog33 As System.Windows.Forms.TextBox
    Friend WithEvents txtLog34 As System.Windows.Forms.TextBox
    Friend WithEvents txtLog31 As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txtLog22 As System.Windows.Forms.TextBox
    Friend WithEvents txtLog23 As System.Windows.Forms.TextBox
    Friend WithEvents txtLog24 As System.Windows.Forms.TextBox
    Friend WithEvents txtLog21 As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    ''' <summary>
    ''' WithEvents compiles to a property, so assigning a new Button here moves every Handles-bound
    ''' handler from the old instance to the new one, and the old control keeps none of them.
    ''' </summary>
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents TextBox33 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox34 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox35 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox36 As System.Windows.Forms.TextBox
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents TextBox37 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox38 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox39 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox40 As System.Windows.Forms.TextBox
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents TextBox41 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox42 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox43 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox44 As System.Windows.Forms.TextBox
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents TextBox45 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox46 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox47 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox48 As System.Windows.Forms.TextBox
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    ''' <summary>
    ''' Setting Checked from code raises CheckedChanged just as a click does, so any handler bound
    ''' to this box also runs when the form sets its state while loading.
    ''' </summary>
    Friend WithEvents chkShowLog As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A TabPage appears only after it is added to a TabControl's TabPages collection; declaring it
    ''' here gives it no place on screen.
    ''' </summary>
    Friend WithEvents TabProfiles As System.Windows.Forms.TabPage
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents txtProfileName As System.Windows.Forms.TextBox
    Friend WithEvents Label85 As System.Windows.Forms.Label
    ''' <summary>
    ''' SelectedIndex is -1 and SelectedItem is Nothing while no entry is chosen, so code reading
    ''' the choice has to handle that case; changing the selection from code also raises
    ''' SelectedIndexChanged.
    ''' </summary>
    Friend WithEvents lstProfiles As System.Windows.Forms.ListBox
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents btnSaveProfile As System.Windows.Forms.Button
    Friend WithEvents btnRestoreProfile As System.Windows.Forms.Button
    ''' <summary>
    ''' Controls placed inside a Panel take their Location relative to it, and they are hidden or
    ''' disabled along with it when its Visible or Enabled is set to False.
    ''' </summary>
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtMonitorConnection As System.Windows.Forms.TextBox
    Friend WithEvents lblMonitorConnection As System.Windows.Forms.Label
    ''' <summary>
    ''' Friend access lets any type in the assembly read or replace this box, and replacing it
    ''' re-targets its Handles bindings as with every WithEvents field here.
    ''' </summary>
    Friend WithEvents chkMonitorConnection As System.Windows.Forms.CheckBox
    Friend WithEvents btnSaveMonitorConnection As System.Windows.Forms.Button
    Friend WithEvents chkAlerts As System.Windows.Forms.CheckBox
    Friend WithEvents chkAlertOnTop As System.Windows.Forms.CheckBox
    Friend WithEvents btnSaveURL As System.Windows.Forms.Button
    Friend WithEvents lblSaving As System.Windows.Forms.Label
    ''' <summary>
    ''' From here on the type names are unqualified. This file imports only Scheduler and
    ''' System.Threading, so these names must resolve through a project-level import. A same-named
    ''' type in an imported namespace would make the reference ambiguous.
    ''' </summary>
    Friend WithEvents tabUtilities As TabPage
    Friend WithEvents Panel3 As Panel
    ''' <summary>
    ''' Until an item is chosen SelectedIndex is -1, and with the DropDown style Text can hold typed
    ''' text that matches no item, so reading Text and reading SelectedItem can disagree.
    ''' </summary>
    Friend WithEvents cboDestination As ComboBox
    Friend WithEvents Label88 As Label
    Friend WithEvents btnChangeAllDevices As Button
    Friend WithEvents txtNewText As TextBox
    Friend WithEvents Label90 As Label
    Friend WithEvents Label89 As Label
    ''' <summary>
    ''' Radio buttons that share one parent container are kept mutually exclusive by Windows Forms,
    ''' so checking this one clears radCriteriaValue if they sit together. Each switch raises
    ''' CheckedChanged on both buttons, the one turning on and the one turning off.
    ''' </summary>
    Friend WithEvents radCriteriaStatus As RadioButton
    Friend WithEvents radCriteriaValue As RadioButton
    Friend WithEvents Label91 As Label
    Friend WithEvents Label5 As Label

    '         visible while loading and populating the list of events - it confuses itself that an event has been clicked
End Class
