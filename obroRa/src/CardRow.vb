' A Windows Forms control that shows one card's name, input number, signal number, measurement and
' counts as label text. The CardInfo constructor fills every field once, then listens to the
' card's PropertyChanged event and refreshes only the counts and measurement labels, moving each
' update onto the UI thread first. Designer properties switch the dividers, bold text and header
' spacing on and off. The handlers wired in the parameterless constructor copy changes from the
' first divider panels and the CardName font to their sibling controls, so the other constructor
' must chain to it.
Imports RALBETO.Framework.Core
Imports System.ComponentModel
Imports RALBETO.Framework.Threading
Imports RALBETO.Framework.Plotting
Imports System.Drawing

Public Class CardRow

#Region "Data Members"

   Private _measurementIsDigital as Boolean
   ''' <summary>
   ''' Stays Nothing when the designer builds the control through the parameterless constructor.
   ''' </summary>
   Private _cardInfo as CardInfo
   Private _isHeader As Boolean
#End Region

#Region "Methods"
   Public Sub New()
      InitializeComponent()

      AddHandler RowLineDivider1.VisibleChanged, Sub(s, ev)
                                                    ' Showing or hiding RowLineDivider1 makes every
                                                    ' other panel named RowLineDivider... match it, so
                                                    ' one property controls them all.
                                                    GetChildren(Of Panel)(Me).Where(Function(c) c.Name.StartsWith("RowLineDivider") And c.Name <> "RowLineDivider1").ToList().ForEach(Sub(c) c.Visible = RowLineDivider1.Visible)
                                                 End Sub
      AddHandler RowTopDivider1.VisibleChanged, Sub(s, ev)
                                                   GetChildren(Of Panel)(Me).Where(Function(c) c.Name.StartsWith("RowTopDivider") And c.Name <> "RowTopDivider1").ToList().ForEach(Sub(c) c.Visible = RowTopDivider1.Visible)
                                                End Sub

      AddHandler CardName.FontChanged, Sub(s, ev)
                                          ' Each label except CardName takes CardName's font, so
                                          ' setting IsBold bolds the whole row.
                                          GetChildren(Of Label)(Me).Where(Function(c) c.Name <> "CardName").ToList().ForEach(Sub(c) c.Font = CardName.Font)
                                       End Sub
   End Sub

   Public Sub New(cardInfo As CardInfo)
      Me.New
      _cardInfo = cardInfo

      ' The card may raise this event on a worker thread, so the handler hands all UI work to
      ' _HandleControlChange.
      AddHandler _cardInfo.PropertyChanged, Sub(s,ev)
                                             _HandleControlChange(ev, _cardInfo)
                                          End Sub

      CardName.Text = _cardInfo.Name
      CardInputNumber.Text = String.Format("{0}", _cardInfo.InputNumber)
      SignalNumber.Text = String.Format("{0}", _cardInfo.SignalNumber)
      Voltage.Text = _GetMeasurementDisplay(cardInfo)
      Counts.Text = _GetCountsDisplay(_cardInfo)

   End Sub

   Private Sub _HandleControlChange(e As PropertyChangedEventArgs,cardInfo as CardInfo)
      ' BeginInvoke queues the same call on the UI thread and returns without waiting; the second
      ' call finds InvokeRequired false and goes on to update the labels.
      If InvokeRequired

         BeginInvoke(New MethodInvoker(Sub() _HandleControlChange(e, cardInfo)))
         Return
      End If

      ' Only counts and measurement are refreshed; any other property name is ignored, and the
      ' name, input and signal numbers keep their values from construction.
      Select Case e.PropertyName
         Case "Counts"
            Counts.Text = _GetCountsDisplay(cardInfo)
         Case "Measurement"
            Voltage.Text = _GetMeasurementDisplay(cardInfo)
      End Select
   End Sub

#End Region

#Region "Text Boxes"

   Private Function _GetCountsDisplay(cardInfo As CardInfo) As String
      Return String.Format("{0}", cardInfo.Counts)
   End Function

   Private Function _GetMeasurementDisplay(cardInfo As CardInfo) As String

      ' For a measurement of 3.456, digital mode shows "3" and analog mode shows "3.46".
      If MeasurementIsDigital
         Return String.Format("{0:F0}", cardInfo.Measurement)
      End If

      Return String.Format("{0:F2}", cardInfo.Measurement)

   End Function

#End Region

#Region "Properties"

   <Category("RALBETO custom")> _
   <Description("Determines whether to display the measurement field as 0 or 1.")> _
   <DefaultValue(False)> _
   Public Property MeasurementIsDigital() As Boolean
      Get
         Return _measurementIsDigital
      End Get
      Set(ByVal value As Boolean)
         _measurementIsDigital  = value
         ' Without a card there is no value to format, so only the flag is stored.
         If Info IsNot Nothing Then
            Voltage.Text = _GetMeasurementDisplay(Info)
         End If
      End Set
   End Property

   Public ReadOnly Property Info As CardInfo
      Get
         Return _cardInfo
      End Get
   End Property

   <Category("RALBETO custom")> _
   <Description("Determines whether to display the Card Name field.")> _
   <DefaultValue(False)> _
   Public Property ShowCardName As Boolean
      Get
         Return CardName.Visible
      End Get
      Set(ByVal value As Boolean)
         CardName.Visible = value
      End Set
   End Property

   <Category("RALBETO custom")> _
   <Description("Determines whether to display the text as bold.")> _
   <DefaultValue(False)> _
   Public Property IsBold() As Boolean
      Get
         Return CardName.Font.Bold
      End Get
      Set(ByVal value As Boolean)
         If value Then
            ' Fonts are immutable, so a new one is built from the current style with the Bold bit
            ' set or cleared; this raises FontChanged.
            CardName.Font = new Font(CardName.Font, CardName.Font.Style Or FontStyle.Bold)
         Else
            CardName.Font = new Font(CardName.Font, CardName.Font.Style And Not FontStyle.Bold)
         End If
      End Set
   End Property

   <Category("RALBETO custom")> _
   <Description("Determines whether to display the divider line.")> _
   <DefaultValue(False)> _
   Public Property DisplayDivider() As Boolean
      Get
         Return RowLineDivider1.Visible
      End Get
      Set(ByVal value As Boolean)
         ' Setting this raises VisibleChanged, which the constructor's handler copies to the other
         ' line dividers.
         RowLineDivider1.Visible = value
      End Set
   End Property

   <Category("RALBETO custom")> _
   <Description("Determines whether to display the toip divider line.")> _
   <DefaultValue(False)> _
   Public Property DisplayTopDivider() As Boolean
      Get
         Return RowTopDivider1.Visible
      End Get
      Set(ByVal value As Boolean)
         RowTopDivider1.Visible = value
      End Set
   End Property

   <Category("RALBETO custom")> _
   <Description("Determines the divider line thickness to connote a header.")> _
   <DefaultValue(False)> _
   Public Property IsHeader() As Boolean
      Get
         Return _isHeader
      End Get
      Set(ByVal value As Boolean)
         _isHeader = value
         ' Row index 2 of the layout is 8 tall for a header and 4 otherwise.
         MainLayoutPanel.RowStyles.Item(2).Height = If(_isHeader, 8, 4)
      End Set
   End Property

#End Region

End Class
