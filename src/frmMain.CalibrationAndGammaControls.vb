Partial Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each control here is a Friend WithEvents field, so code anywhere in the assembly can reach
    ''' it, and any method with a matching Handles clause is attached to its events when the field
    ''' is assigned. Until then the field is Nothing and no handler runs.
    ''' </summary>
    Friend WithEvents TempCalibration As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmdReadBtn As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CalibrateBtn As System.Windows.Forms.Button
    Friend WithEvents A2DReadbtn As System.Windows.Forms.Button
    Friend WithEvents EraseBtn As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    ''' <summary>
    ''' Button1, Button2 and Button3 keep generic names, so their roles can only be learned from the
    ''' code that handles their events or sets their text.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btnVGNRead As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' If any of these button fields is given a different control, Handles-bound methods are
    ''' detached from the old control and attached to the new one.
    ''' </summary>
    Friend WithEvents btnWriteBlueGamma As System.Windows.Forms.Button
    Friend WithEvents btnReadBlueGamma As System.Windows.Forms.Button
    Friend WithEvents btnWriteRedGamma As System.Windows.Forms.Button
    Friend WithEvents btnReadRedGamma As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ReadBlueLUT As System.Windows.Forms.Button
    Friend WithEvents ReadRedLUT As System.Windows.Forms.Button
    Friend WithEvents ReadGreenLUT As System.Windows.Forms.Button
    Friend WithEvents btnOLED_EE_R As System.Windows.Forms.Button
    Friend WithEvents btnOLED_EE_W As System.Windows.Forms.Button
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    ''' <summary>
    ''' Declares a delegate type that takes one String and returns nothing, so any method bound to
    ''' it must have exactly that signature. Being Public and nested, it is named
    ''' frmMain.SetTextCallback from outside the class.
    ''' </summary>
    Public Delegate Sub SetTextCallback(ByVal [text] As String)
    ''' <summary>
    ''' Label25 follows the delegate, but member order inside a class does not change how either one
    ''' behaves.
    ''' </summary>
    Friend WithEvents Label25 As System.Windows.Forms.Label
End Class
