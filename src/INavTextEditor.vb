Imports System.ComponentModel
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms


''' <summary>
''' COM hosts bind to this Guid and these DispIds. Changing either, or reordering the members, which
''' changes the vtable for early-bound clients, breaks existing callers.
''' </summary>
<System.Runtime.InteropServices.Guid("360E02B8-904C-11E1-BF81-B72EBBE59B18"), _
  System.Runtime.InteropServices.ComVisible(True)> _
Public Interface INavTextEditor

#Region "Properties"
    <DispId(1)> _
    Property TextFieldLength() As Integer

    <DispIdAttribute(2)> Property Text() As String
    <DispId(3)> ReadOnly Property EOS() As Boolean

    <DispId(4)> Property FormId() As String

    <DispId(5)> Property FormTitle() As String
    <DispId(6)> ReadOnly Property Count() As Integer
    <DispId(7)> Property OkButtonText() As String
    <DispId(8)> Property CancelButtonText() As String
    <DispId(9)> ReadOnly Property DialogResultOk() As Boolean
    ''' <summary>
    ''' The editor sets this on any edit. OK copies the text back only while it is True, and closing
    ''' other than by OK asks for confirmation while it is True.
    ''' </summary>
    <DispId(10)> Property TextChanged() As Boolean

    ''' <summary>
    ''' Warning Else
    ''' </summary>
    <DispId(11)> Property ChangedWarningText() As String

    ''' <summary>
    ''' Warning if SaveUserSettings=True
    ''' </summary>
    <DispId(12)> Property ChangedWarningTitleText() As String

#Region "Schrift"
    ''' <summary>
    ''' Size and name can only be set, and callers read the result back through Font, which the
    ''' editor applies to its text box.
    ''' </summary>
    <DispId(13)> WriteOnly Property FontSize() As Integer
    <DispId(14)> WriteOnly Property FontName() As String
    <DispId(15)> ReadOnly Property Font() As Font
#End Region

#End Region


#Region "Methods"

    <DispId(16)> Property MaxLineCharLength() As Integer

    <DispId(20)> Sub ShowDialog()

    <DispId(21)> Sub AppendText(ByVal ptext As String)

    ''' <summary>
    ''' GetNextTextField returns next Textfield from position of CurrentIndex (useful for avaya-vxml-html validation)
    ''' </summary>
    ''' <param name="ReturnText">String - next textfield from Index if available, else empty string</param>
    ''' <param name="ReturnSeperator">-1 = Notfound, 0= EOS(end_of_stream), >0 = positionnumber of found Seperator </param>
    <DispId(22)> Sub GetNextTextField(ByRef ReturnText As String, ByRef ReturnSeperator As Integer)
#End Region


#Region "Properties"

    <DispId(17)> Property SaveUserSettings() As Boolean

    <DispId(18)> Property ShowStatus() As Boolean
    <DispId(19)> Property ShowLineNumbers() As Boolean

#End Region


End Interface
