' Holds the field declarations for the text box and combo box controls of a form class that
' derives from the Windows Forms Form class. Every field is Public and WithEvents. Handlers
' declared with Handles on a field bind to whatever control that field holds at the moment, and
' any code holding a reference to the form can reach the controls directly. No field is
' initialized in this file, so each one stays Nothing until a control is assigned to it.
Partial Public Class frmBaseDetails
    Inherits System.Windows.Forms.Form

#Region " Control Declarations (Do Not Modify) "

    ''' <summary>
    ''' Assigning a new control to a WithEvents field detaches every Handles-bound handler from the
    ''' old control and attaches it to the new one. Assigning Nothing only detaches the handlers.
    ''' </summary>
    Public WithEvents txtDetailA2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailB2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailC2 As WeldeVio.IT2EXCtextBox
    ''' <summary>
    ''' The combo box fields use the same WithEvents binding as the text boxes. If a field is
    ''' replaced at runtime while the old control is still on screen, that visible control stops
    ''' raising events into the handlers.
    ''' </summary>
    Public WithEvents cboDetailS1 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboDetailQ1 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboDetailG1 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboDetailE1 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboDetailC1 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboDetailH1 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboDetailF1 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboDetailT1 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboDetailR1 As WeldeVio.IT2EXCcmbBox
    Public WithEvents txtDetailR3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailT3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailP3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailH3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailJ3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailL3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailD3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailF3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailO3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailQ3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailS3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailK3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailE3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailG3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailI3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailA3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailB3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailC3 As WeldeVio.IT2EXCtextBox
    Public WithEvents cboDetailC3 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboDetailH2 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboDetailC2 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboDetailF2 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboDetailG2 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboDetailE2 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboDetailR2 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboDetailT2 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboDetailQ2 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboDetailS2 As WeldeVio.IT2EXCcmbBox
    ''' <summary>
    ''' A field read before any control has been assigned to it yields Nothing. Calling a member on
    ''' that value throws a NullReferenceException.
    ''' </summary>
    Public WithEvents txtDetailS6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailQ6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailO6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailK6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailI6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailG6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailE6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailC6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailB6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailA6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailT5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailR5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailP5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailL5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailJ5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailH5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailF5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailD5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailS5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailQ5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailO5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailK5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailI5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailG5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailE5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailC5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailB5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailA5 As WeldeVio.IT2EXCtextBox
    ''' <summary>
    ''' Because these fields are Public, code outside the form can overwrite them. Doing so changes
    ''' only the field reference, not the set of controls held in the form's Controls collection.
    ''' </summary>
    Public WithEvents txtDetailT4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailR4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailP4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtDetailL4 As WeldeVio.IT2EXCtextBox
#End Region

End Class
