Namespace TaiChk6
Partial Class maincad
    Inherits System.Windows.Forms.Form

    Friend WithEvents label363 As System.Windows.Forms.Label
    Friend WithEvents numeric1FloorWallRatioAreaRight As System.Windows.Forms.NumericUpDown
    Friend WithEvents numeric1FloorWallRatioAreaLeft As System.Windows.Forms.NumericUpDown
    Friend WithEvents label1FloorWallRatioAreaBottom As System.Windows.Forms.Label
    Friend WithEvents label1FloorWallRatioAreaTop As System.Windows.Forms.Label
    Friend WithEvents label364 As System.Windows.Forms.Label
    Friend WithEvents label365 As System.Windows.Forms.Label
    Friend WithEvents numeric1FloorWallRatioAreaBottom As System.Windows.Forms.NumericUpDown
    Friend WithEvents numeric1FloorWallRatioAreaTop As System.Windows.Forms.NumericUpDown
    Friend WithEvents checkDeteriorationRounding As System.Windows.Forms.CheckBox
    Friend WithEvents columnMetalFittingCorrection1FloorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents disclaimerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator37 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents selectAllTextToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents floorRigidityRangeBaseCoatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents buttonDeteriorationDegreeDifference As System.Windows.Forms.Button
    Friend WithEvents toolStripSeparator43 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents readHistoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents readHistory01ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents readHistory02ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents readHistory03ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents readHistory04ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents readHistory05ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents readHistory06ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents readHistory07ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents readHistory08ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents readHistory09ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents readHistory10ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents readHistory11ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents readHistory12ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents readHistory13ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents readHistory14ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents readHistory15ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents readHistory16ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents readHistory17ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents readHistory18ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents readHistory19ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents readHistory20ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents clearReadHistoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents frameAndListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents startupFaultToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents listBox7 As System.Windows.Forms.ListBox
    Friend WithEvents radioButtonBoundaryLine As System.Windows.Forms.RadioButton
    Friend WithEvents floorRigidityListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents redFrameErrorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dxfExportCurrentFloorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dxfExportAllFloorsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents listBox8 As System.Windows.Forms.ListBox
    Friend WithEvents groupBox34 As System.Windows.Forms.GroupBox
    Friend WithEvents textFoundationSample As System.Windows.Forms.TextBox
    Friend WithEvents buttonFoundationSampleSave As System.Windows.Forms.Button
    Friend WithEvents label201 As System.Windows.Forms.Label
    Friend WithEvents labelFoundationSpecDF As System.Windows.Forms.Label
    Friend WithEvents buttonBraceStrengthCalculation As System.Windows.Forms.Button

    Friend WithEvents wallSpecPrecisionWindowSweepToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents gridDisplayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents auxiliaryLineExtensionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents auxiliaryLineConnectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents radioJointGeneral21 As System.Windows.Forms.RadioButton
    Friend WithEvents buttonStoryHeightRecall As System.Windows.Forms.Button
    Friend WithEvents panelStoryHeightSettings As System.Windows.Forms.Panel
    Friend WithEvents buttonStoryHeightSettings As System.Windows.Forms.Button
    Friend WithEvents groupBox56 As System.Windows.Forms.GroupBox
    Friend WithEvents buttonInterJoistSpanCalculation As System.Windows.Forms.Button
    Friend WithEvents groupBox58 As System.Windows.Forms.GroupBox
    Friend WithEvents textFraming3Floor As System.Windows.Forms.TextBox
    Friend WithEvents label370 As System.Windows.Forms.Label
    Friend WithEvents label366 As System.Windows.Forms.Label
End Class
End Namespace
