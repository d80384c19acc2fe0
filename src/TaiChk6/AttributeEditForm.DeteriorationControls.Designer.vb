Namespace TaiChk6
Partial Class AttributeEditForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents radioFaceMaterial35 As System.Windows.Forms.RadioButton
    Friend WithEvents radioFaceMaterial34 As System.Windows.Forms.RadioButton
    Friend WithEvents groupFloorHeightChange As System.Windows.Forms.GroupBox
    Friend WithEvents textFloorHeightChange As System.Windows.Forms.TextBox
    Friend WithEvents radioJointSpec21 As System.Windows.Forms.RadioButton
    Friend WithEvents buttonDefaultBeamSpacingCopy As System.Windows.Forms.Button
    Friend WithEvents checkBeamTopEnd As System.Windows.Forms.CheckBox
    Friend WithEvents groupDeterioration2 As System.Windows.Forms.GroupBox
    Friend WithEvents checkExteriorDeteriorationRepair As System.Windows.Forms.CheckBox
    Friend WithEvents radioExteriorDeterioration3 As System.Windows.Forms.RadioButton
    Friend WithEvents radioExteriorDeterioration2 As System.Windows.Forms.RadioButton
    Friend WithEvents radioExteriorDeterioration1 As System.Windows.Forms.RadioButton
    Friend WithEvents groupDeterioration3 As System.Windows.Forms.GroupBox
    Friend WithEvents checkMiddleDeteriorationRepair As System.Windows.Forms.CheckBox
    Friend WithEvents radioMiddleDeterioration3 As System.Windows.Forms.RadioButton
    Friend WithEvents radioMiddleDeterioration2 As System.Windows.Forms.RadioButton
    Friend WithEvents radioMiddleDeterioration1 As System.Windows.Forms.RadioButton
    Friend WithEvents groupDeterioration4 As System.Windows.Forms.GroupBox
    Friend WithEvents checkInnerDeteriorationRevision As System.Windows.Forms.CheckBox
    Friend WithEvents radioInnerDeterioration3 As System.Windows.Forms.RadioButton
    Friend WithEvents radioInnerDeterioration2 As System.Windows.Forms.RadioButton
    Friend WithEvents radioInnerDeterioration1 As System.Windows.Forms.RadioButton
    Friend WithEvents buttonBeamTopEnd As System.Windows.Forms.Button
    Friend WithEvents labelTensileJoint As System.Windows.Forms.Label
    Friend WithEvents textJointShortTermTensile As System.Windows.Forms.TextBox
    Friend WithEvents buttonColumnBaseJointNote As System.Windows.Forms.Button
    Friend WithEvents labelColumnBaseNote As System.Windows.Forms.Label
    Friend WithEvents textBoxOne As System.Windows.Forms.TextBox
    Friend WithEvents groupOpeningReductionFaceHeight As System.Windows.Forms.GroupBox
    Friend WithEvents labelOpeningHeight As System.Windows.Forms.Label
    Friend WithEvents labelOpeningWidth As System.Windows.Forms.Label
    Friend WithEvents textOpeningLowWall As System.Windows.Forms.TextBox
    Friend WithEvents textOpeningHangingWall As System.Windows.Forms.TextBox
    Friend WithEvents labelOpeningSill As System.Windows.Forms.Label
    Friend WithEvents labelOpeningLintel As System.Windows.Forms.Label
    Friend WithEvents checkOpeningReduction As System.Windows.Forms.CheckBox
    Friend WithEvents textExteriorDeterioration As System.Windows.Forms.TextBox
    Friend WithEvents textMiddleDeterioration As System.Windows.Forms.TextBox
    Friend WithEvents textInnerDeterioration As System.Windows.Forms.TextBox
    Friend WithEvents groupDeterioration1 As System.Windows.Forms.GroupBox
    Friend WithEvents checkAxisDeteriorationRepair As System.Windows.Forms.CheckBox
    Friend WithEvents radioAxisDeterioration3 As System.Windows.Forms.RadioButton
    Friend WithEvents radioAxisDeterioration2 As System.Windows.Forms.RadioButton
    Friend WithEvents radioAxisDeterioration1 As System.Windows.Forms.RadioButton
    Friend WithEvents groupDeterioration As System.Windows.Forms.GroupBox
    Friend WithEvents checkDeterioration As System.Windows.Forms.CheckBox
    Friend WithEvents checkDeteriorationRepair As System.Windows.Forms.CheckBox
    Friend WithEvents radioDeterioration3 As System.Windows.Forms.RadioButton
    Friend WithEvents radioDeterioration2 As System.Windows.Forms.RadioButton
    Friend WithEvents radioDeterioration1 As System.Windows.Forms.RadioButton
    Friend WithEvents toolTipHelp As System.Windows.Forms.ToolTip
    Friend WithEvents buttonDefaultJoistTopCopy As System.Windows.Forms.Button
    Friend WithEvents buttonBuildingNotice1460 As System.Windows.Forms.Button
End Class
End Namespace
