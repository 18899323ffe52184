Partial Public NotInheritable Class MPIForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Friend WithEvents colCompsNormalBlankEnd As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPhasesNormalBlankEnd As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPhasesAbsentBlankEnd As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSubstancesAbsentBlankEnd As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSubstancesNormalBlankEnd As System.Windows.Forms.ColumnHeader
    Friend WithEvents colUnariesBlankEnd As System.Windows.Forms.ColumnHeader
    Friend WithEvents MappedCalcThread As System.ComponentModel.BackgroundWorker
    Friend WithEvents grpMultiphaseConditions As System.Windows.Forms.GroupBox
    Friend WithEvents cmbCalcSteppedTempUnit As System.Windows.Forms.ComboBox
    Friend WithEvents txtCalcSteppedTempHigh As System.Windows.Forms.TextBox
    Friend WithEvents lblCalcSteppedTempHigh As System.Windows.Forms.Label
    Friend WithEvents txtCalcSteppedTempLow As System.Windows.Forms.TextBox
    Friend WithEvents lblCalcSteppedTempLow As System.Windows.Forms.Label
    Friend WithEvents txtCalcSteppedPressure As System.Windows.Forms.TextBox
    Friend WithEvents cmbCalcSteppedPressureUnit As System.Windows.Forms.ComboBox
    Friend WithEvents grpMultiphaseStartComp As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtCalcSteppedComp1Name As System.Windows.Forms.TextBox
    Friend WithEvents panCalcSteppedComp1 As System.Windows.Forms.Panel
    Friend WithEvents grpMultiphaseOptions As System.Windows.Forms.GroupBox
    Friend WithEvents lblCalcSteppedStep As System.Windows.Forms.Label
    Friend WithEvents cmbCalcSteppedCompUnits As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents grpMultiphaseEndComp As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtCalcSteppedComp2Name As System.Windows.Forms.TextBox
    Friend WithEvents panCalcSteppedComp2 As System.Windows.Forms.Panel
    Friend WithEvents grpMultiphaseCalcType As System.Windows.Forms.GroupBox
    Friend WithEvents radCalcTypeSteppedComp As System.Windows.Forms.RadioButton
    Friend WithEvents radCalcTypeSteppedTemp As System.Windows.Forms.RadioButton
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents lstPhasesAbsent As System.Windows.Forms.ListView
    Friend WithEvents txtNumPhases As System.Windows.Forms.TextBox
    Friend WithEvents lstPhasesNormal As System.Windows.Forms.ListView
    Friend WithEvents lblPhasesNormal As System.Windows.Forms.Label
    Friend WithEvents lblPhasesAbsent As System.Windows.Forms.Label
    Friend WithEvents lstSubstancesNormal As System.Windows.Forms.ListView
    Friend WithEvents lstSubstancesAbsent As System.Windows.Forms.ListView
    Friend WithEvents colPhasesNormalName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPhasesAbsentName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSubstancesNormalName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSubstancesAbsentName As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblSubstancesNormal As System.Windows.Forms.Label
    Friend WithEvents lblSubstancesAbsent As System.Windows.Forms.Label
    Friend WithEvents txtNumSubstances As System.Windows.Forms.TextBox
    Friend WithEvents tabPhases As System.Windows.Forms.TabPage
    Friend WithEvents tabSubstances As System.Windows.Forms.TabPage
    Friend WithEvents tabComponents As System.Windows.Forms.TabPage
    Friend WithEvents butPhasesMakeAbsent As System.Windows.Forms.Button
    Friend WithEvents butPhasesMakeNormal As System.Windows.Forms.Button
    Friend WithEvents butSubstancesMakeNormal As System.Windows.Forms.Button
    Friend WithEvents butSubstancesMakeAbsent As System.Windows.Forms.Button
    Friend WithEvents mnuPhasesNormal As System.Windows.Forms.ContextMenu
    Friend WithEvents colPhasesNormalNum As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPhasesAbsentNum As System.Windows.Forms.ColumnHeader

End Class
