Imports System.Windows
Imports System.Windows.Documents
Imports System.Windows.Media
Namespace Renriren.Device
''' <summary>
''' A FlowDocument laid out as a one-page A4 certificate. Build it through Generate, which fills it
''' from a DataBlock, rather than through the constructor alone.
''' </summary>
Public Class GasmasterConfigurationDocument
    Inherits FlowDocument
    ''' <summary>
    ''' Builds the whole certificate from data. Before the call, Channel(0) to Channel(3) must be
    ''' assigned, and each of them must have Alarm(0) and Alarm(1) assigned. Otherwise reading their
    ''' fields throws a NullReferenceException. All values are printed as given, with no formatting
    ''' or validation here.
    ''' </summary>
    Public Shared Function Generate(data As DataBlock) As GasmasterConfigurationDocument
        ' Width and height are in millimetres. 210 x 297 is A4 portrait, with a 12 mm margin on
        ' every side.
        Dim d As New GasmasterConfigurationDocument(210, 297, 12)
        ' Sets the typeface once for the whole document, so every table, cell and paragraph built
        ' below inherits it unless it sets its own family. WPF looks the family up by name at
        ' layout time and falls back to a default face when no installed font has this name, so a
        ' name that matches nothing changes the look without raising an error.
        d.FontFamily = New System.Windows.Media.FontFamily("Sergo UI")
        ' These document-level settings are inherited by every table and paragraph below unless a
        ' call sets its own size or weight.
        d.FontSize = 12
        ' The FontSize above is in device-independent units of 1/96 inch, so 12 is 12/96 inch,
        ' which is 9 points. Upright style is set here so the whole certificate starts from one
        ' plain base that each table inherits.
        d.FontStyle = FontStyles.Normal
        ' Normal weight is the base that the value lines keep. The tables tell labels from values
        ' by writing labels through AppendBoldLine and values through AppendLine, so the weight
        ' set here is what makes the values look different from their labels.
        d.FontWeight = FontWeights.Normal
        ' LineHeight is in device-independent units as well. Under WPF's default line stacking a
        ' line is still as tall as its text needs, so this small value does not squeeze lines
        ' together. The label and value cells use the same font and size, so their lines keep the
        ' same pitch side by side.
        d.LineHeight = 1
        ' Header section with two cells: company details on the left and the logo right-aligned on
        ' the right.
        d.DoTable(Sub(t)
                      ' Each section of the certificate is its own table, built by nested
                      ' callbacks in the order table, row group, row, cell, paragraph. Within a
                      ' row the cells appear left to right in the order their DoTableCell calls
                      ' are written, so reordering the calls moves the columns.
                      t.DoTableRowGroup(Sub(trg)
                          trg.DoTableRow(Sub(tr)
                              ' Left cell of the header holds the company block. Each Append call
                              ' writes one line, so the five calls below give five stacked lines.
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      ' The company name is the only bold line in this block and
                                      ' the only one given the extra argument 14. The address and
                                      ' contact lines keep the document size of 12.
                                      p.AppendBoldLine(data.CompanyName, 14)
                                      ' The address is passed with no prefix and no interpolation,
                                      ' so it reaches AppendLine exactly as stored, Nothing
                                      ' included, unlike the three contact lines below it.
                                      p.AppendLine(data.CompanyAddress)
                                      ' An interpolated string turns a Nothing field into empty
                                      ' text, so an unset phone, email or website still prints its
                                      ' prefix, for example "Tel: " with nothing after it, and no
                                      ' exception is raised at this step.
                                      p.AppendLine($"Tel: {data.CompanyPhone}")
                                      p.AppendLine($"Email: {data.CompanyEmail}")
                                      p.AppendLine($"Web: {data.CompanyWebsite}")
                                  End Sub)
                              End Sub)
                              ' Right cell of the header holds only the logo, with no text.
                              tr.DoTableCell(Sub(tc)
                                  ' TextAlignment set on the cell is inherited by the paragraph
                                  ' created inside it, so the image lines up with the right edge
                                  ' of the cell. The company cell to its left keeps the default
                                  ' left alignment.
                                  tc.TextAlignment = TextAlignment.Right
                                  ' The paragraph holds a single image. Which overload of
                                  ' AppendImage runs depends only on whether CompanyLogo is empty.
                                  tc.DoParagraph(Sub(p)
                                      ' VB's string = treats Nothing as equal to "", so a
                                      ' CompanyLogo that is either Nothing or empty falls back to
                                      ' the embedded resource logo. Any other value goes to the
                                      ' string overload of AppendImage.
                                      If data.CompanyLogo = "" Then p.AppendImage(My.Resources.renriren_logo) Else p.AppendImage(data.CompanyLogo)
                                  End Sub)
                              End Sub)
                          End Sub)
                      End Sub)
                  End Sub)
        ' Title section. The blank lines above and below the title give it vertical space.
        d.DoTable(Sub(t)
                      t.DoTableRowGroup(Sub(trg)
                          trg.DoTableRow(Sub(tr)
                              ' The title table has one row with one cell, so the centring below
                              ' works across the whole width of that single cell.
                              tr.DoTableCell(Sub(tc)
                                  ' As with the logo cell, the alignment is set on the cell, so
                                  ' every line of the paragraph inside, blank lines included,
                                  ' inherits it.
                                  tc.TextAlignment = TextAlignment.Center
                                  tc.DoParagraph(Sub(p)
                                      ' An empty line still takes up one line of height, which is
                                      ' what creates the space above the title.
                                      p.AppendLine("")
                                      ' The title is the only text given the argument 24, twice
                                      ' the document base size of 12.
                                      p.AppendBoldLine("Gasmaster Specification and Inspection Certificate", 24)
                                      ' A second blank line after the title gives the same space
                                      ' below it as above.
                                      p.AppendLine("")
                                  End Sub)
                              End Sub)
                          End Sub)
                      End Sub)
                  End Sub)
        ' Four cells: label, value, label, value.
        d.DoTable(Sub(t)
                      ' Identification table: one row of four cells, with labels in the first and
                      ' third cells and values in the second and fourth.
                      t.DoTableRowGroup(Sub(trg)
                          trg.DoTableRow(Sub(tr)
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      ' Labels in this cell pair with the values in the next cell
                                      ' by line position. "Serial Number" goes with SerialNumber
                                      ' and "Sales Order Number" with SalesOrderNumber.
                                      p.AppendBoldLine("Serial Number")
                                      p.AppendBoldLine("Sales Order Number")
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      ' Both identification values are printed as stored, with no
                                      ' formatting. DataBlock gives them no initializer, so they
                                      ' are Nothing unless the caller sets them.
                                      p.AppendLine(data.SerialNumber)
                                      p.AppendLine(data.SalesOrderNumber)
                                  End Sub)
                              End Sub)
                              ' The third cell holds a single label, so its value cell also holds
                              ' exactly one line.
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine("Printed on")
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      ' The print time is taken when Generate runs, not from the
                                      ' data, so regenerating the same data prints a different
                                      ' time. "MMM" gives the month abbreviation of the current
                                      ' culture, and "HH" is the 24-hour clock.
                                      p.AppendLine(DateTime.Now.ToString("dd MMM yyyy HH:mm"))
                                  End Sub)
                              End Sub)
                          End Sub)
                      End Sub)
                  End Sub)
        ' System Configuration table: a bordered heading row spanning all columns, then one row of
        ' two label/value pairs with seven lines in each of its four cells.
        d.DoTable(Sub(t)
                      t.DoTableRowGroup(Sub(trg)
                          trg.DoTableRow(Sub(tr)
                              tr.DoTableCell(Sub(tc)
                                  ' Only the heading cell of this table gets a border. The label
                                  ' and value cells below are left without one.
                                  tc.BorderBrush = Brushes.Black
                                  ' A uniform Thickness of 1 is one device-independent unit, 1/96
                                  ' inch, on all four sides. The same value is used for every
                                  ' bordered cell in the document.
                                  tc.BorderThickness = New Thickness(1)
                                  ' Spans the four cells of the next row (label, value, label,
                                  ' value). If that row gains or loses a cell, this span must
                                  ' change with it.
                                  tc.ColumnSpan = 4
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine("System Configuration")
                                  End Sub)
                              End Sub)
                          End Sub)
                          ' Labels and values sit in separate cells, one line each. The n-th label
                          ' lines up with the n-th value only while both lists keep the same order
                          ' and count and no value wraps onto a second line.
                          trg.DoTableRow(Sub(tr)
                              ' First column: the labels for the general system settings.
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      ' Keep this list in step with the values at 107 to 113.
                                      p.AppendBoldLine("Name")
                                      ' "System type" is the second label, so it pairs with
                                      ' SystemType, the second value line.
                                      p.AppendBoldLine("System type")
                                      ' "Language" shows LanguageType and "Language name" shows
                                      ' LanguageName. Both are printed as stored.
                                      p.AppendBoldLine("Language")
                                      p.AppendBoldLine("Language name")
                                      ' Beacon is listed before Sounder, and the value cell prints
                                      ' BeaconAVDriveType before SounderAVDriveType to match.
                                      ' DataBlock declares the two fields in the opposite order,
                                      ' which has no effect, because only the order of the calls
                                      ' decides the printed order.
                                      p.AppendBoldLine("Beacon")
                                      p.AppendBoldLine("Sounder")
                                      ' ModBusAddress is held as text in DataBlock, so whatever
                                      ' form the caller stores is what appears here.
                                      p.AppendBoldLine("ModBus address")
                                  End Sub)
                              End Sub)
                              ' Second column: one value for each label in the first column, in
                              ' the same order.
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      ' SystemName is the first value line, so it sits beside the
                                      ' "Name" label.
                                      p.AppendLine(data.SystemName)
                                      p.AppendLine(data.SystemType)
                                      p.AppendLine(data.LanguageType)
                                      p.AppendLine(data.LanguageName)
                                      p.AppendLine(data.BeaconAVDriveType)
                                      p.AppendLine(data.SounderAVDriveType)
                                      ' The address is printed as stored. Nothing here checks its
                                      ' range or format.
                                      p.AppendLine(data.ModBusAddress)
                                  End Sub)
                              End Sub)
                              ' Second label/value pair. The "Drive" labels are paired with the
                              ' Energisation fields at 132 to 134.
                              tr.DoTableCell(Sub(tc)
                                  ' Third column labels: the three relay types first, then the
                                  ' three drive settings, then the mains fail mode.
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine("Low Relay type")
                                      p.AppendBoldLine("High Relay type")
                                      p.AppendBoldLine("Fault Relay type")
                                      p.AppendBoldLine("Low Relay Drive")
                                      p.AppendBoldLine("High relay drive")
                                      p.AppendBoldLine("Fault relay drive")
                                      ' "Mains fail mode" is the seventh label and pairs with
                                      ' MainsFailConfig, the last value line of the next cell.
                                      p.AppendBoldLine("Mains fail mode")
                                  End Sub)
                              End Sub)
                              ' Fourth column: the values for the relay and mains labels.
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      ' DataBlock declares each relay's type next to its
                                      ' energisation. This cell prints all three types first and
                                      ' all three energisations after them, so the order here
                                      ' follows the labels, not the field order.
                                      p.AppendLine(data.CommonRelayLowType)
                                      p.AppendLine(data.CommonRelayHighType)
                                      p.AppendLine(data.CommonRelayFaultType)
                                      ' The three energisation values line up with "Low Relay
                                      ' Drive", "High relay drive" and "Fault relay drive" in that
                                      ' order: low, high, fault.
                                      p.AppendLine(data.CommonRelayLowEnergisation)
                                      p.AppendLine(data.CommonRelayHighEnergisation)
                                      p.AppendLine(data.CommonRelayFaultEnergisation)
                                      ' MainsFailConfig is printed as stored, under the "Mains
                                      ' fail mode" label.
                                      p.AppendLine(data.MainsFailConfig)
                                  End Sub)
                              End Sub)
                          End Sub)
                      End Sub)
                  End Sub)
        ' Channel table: one row group holding, in order, the section heading, the channel
        ' settings block, the Alarm Low block, the Alarm High block and the comments area. Each of
        ' the three blocks is a bordered heading row of five cells, followed by a row with one
        ' label cell and four value cells.
        d.DoTable(Sub(t)
                      t.DoTableRowGroup(Sub(trg)
                          trg.DoTableRow(Sub(tr)
                              ' The section heading is a single bordered cell across all five
                              ' columns.
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  ' Five columns: the settings label column plus one column for
                                  ' each of the four channels. A change in channel count must also
                                  ' change this span and the ones at 426 and 434.
                                  tc.ColumnSpan = 5
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine("Channel Configurations")
                                  End Sub)
                              End Sub)
                          End Sub)
                          ' Column headings. "Channel 1" to "Channel 4" map to Channel(0) to
                          ' Channel(3).
                          trg.DoTableRow(Sub(tr)
                              ' The first heading cell names the label column. The Alarm Low and
                              ' Alarm High blocks put their own section names in this same
                              ' position.
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine("Settings")
                                  End Sub)
                              End Sub)
                              ' The channel heading cells are centred and bordered. The value
                              ' cells below them keep the default left alignment and have no
                              ' border.
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.TextAlignment = TextAlignment.Center
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine("Channel 1")
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.TextAlignment = TextAlignment.Center
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine("Channel 2")
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.TextAlignment = TextAlignment.Center
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine("Channel 3")
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.TextAlignment = TextAlignment.Center
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine("Channel 4")
                                  End Sub)
                              End Sub)
                          End Sub)
                          ' Settings row: one label cell, then one cell per channel with six lines
                          ' each.
                          trg.DoTableRow(Sub(tr)
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      ' Keep this list in step with the six values in each channel
                                      ' cell below.
                                      p.AppendBoldLine("Name")
                                      ' "Type" shows ChannelDataBlock.Type for each channel.
                                      p.AppendBoldLine("Type")
                                      ' "Range" shows the Range and Unit text joined into one
                                      ' line, so the two fields take a single line and the
                                      ' six-line pairing still holds.
                                      p.AppendBoldLine("Range")
                                      p.AppendBoldLine("Interpret Low")
                                      ' "Zero Suppression" shows ApplyZFS, and "Stabilization
                                      ' Time" shows StabilisationTime, so the printed label and
                                      ' the field name differ.
                                      p.AppendBoldLine("Zero Suppression")
                                      p.AppendBoldLine("Stabilization Time")
                                  End Sub)
                              End Sub)
                              ' Each channel cell prints the same six fields in the same order as
                              ' the labels at 197 to 202. Only the index changes between the four
                              ' cells.
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      ' Only Channel indices 0 to 3 are read anywhere in Generate,
                                      ' so element 4 of the five-element array never reaches the
                                      ' certificate.
                                      p.AppendLine(data.Channel(0).GasName)
                                      p.AppendLine(data.Channel(0).Type)
                                      ' Range and Unit are joined with one space, so Range "100"
                                      ' with Unit "ppm" prints as "100 ppm".
                                      p.AppendLine($"{data.Channel(0).Range} {data.Channel(0).Unit}")
                                      ' InterpretLow is printed as stored, under "Interpret Low".
                                      p.AppendLine(data.Channel(0).InterpretLow)
                                      p.AppendLine(data.Channel(0).ApplyZFS)
                                      ' StabilisationTime is the sixth and last value line,
                                      ' matching the last label.
                                      p.AppendLine(data.Channel(0).StabilisationTime)
                                  End Sub)
                              End Sub)
                              ' The "Channel 2" column reads Channel(1), one less than the number
                              ' in its heading.
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      p.AppendLine(data.Channel(1).GasName)
                                      p.AppendLine(data.Channel(1).Type)
                                      ' When Range and Unit both keep their default "", this line
                                      ' prints a single space. With Range "0-100" and Unit "" it
                                      ' prints "0-100 " with a trailing space.
                                      p.AppendLine($"{data.Channel(1).Range} {data.Channel(1).Unit}")
                                      p.AppendLine(data.Channel(1).InterpretLow)
                                      p.AppendLine(data.Channel(1).ApplyZFS)
                                      p.AppendLine(data.Channel(1).StabilisationTime)
                                  End Sub)
                              End Sub)
                              ' The "Channel 3" column reads Channel(2).
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      p.AppendLine(data.Channel(2).GasName)
                                      p.AppendLine(data.Channel(2).Type)
                                      p.AppendLine($"{data.Channel(2).Range} {data.Channel(2).Unit}")
                                      p.AppendLine(data.Channel(2).InterpretLow)
                                      p.AppendLine(data.Channel(2).ApplyZFS)
                                      p.AppendLine(data.Channel(2).StabilisationTime)
                                  End Sub)
                              End Sub)
                              ' The "Channel 4" column reads Channel(3), the highest index
                              ' Generate uses.
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      p.AppendLine(data.Channel(3).GasName)
                                      p.AppendLine(data.Channel(3).Type)
                                      p.AppendLine($"{data.Channel(3).Range} {data.Channel(3).Unit}")
                                      p.AppendLine(data.Channel(3).InterpretLow)
                                      p.AppendLine(data.Channel(3).ApplyZFS)
                                      p.AppendLine(data.Channel(3).StabilisationTime)
                                  End Sub)
                              End Sub)
                          End Sub)
                          ' The Alarm Low section reads Alarm(0) of each channel.
                          trg.DoTableRow(Sub(tr)
                              ' The section name sits in the first heading cell, where the
                              ' settings block had "Settings", so the four channel headings keep
                              ' the same columns.
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine("Alarm Low")
                                  End Sub)
                              End Sub)
                              ' The channel headings are repeated because each block has its own
                              ' heading row. A change of heading text must be made in all three
                              ' blocks.
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.TextAlignment = TextAlignment.Center
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine("Channel 1")
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.TextAlignment = TextAlignment.Center
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine("Channel 2")
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.TextAlignment = TextAlignment.Center
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine("Channel 3")
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.TextAlignment = TextAlignment.Center
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine("Channel 4")
                                  End Sub)
                              End Sub)
                          End Sub)
                          ' Alarm Low values row: a label cell, then four channel cells of six
                          ' lines each, all read from Alarm(0).
                          trg.DoTableRow(Sub(tr)
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      ' Keep this list in step with the six values in each cell at
                                      ' 298 to 335.
                                      p.AppendBoldLine("On Threshold")
                                      ' "Off Threshold" appears only in this block. The Alarm High
                                      ' block has no matching line.
                                      p.AppendBoldLine("Off Threshold")
                                      ' "Sense" shows AlarmDirection, the third value line.
                                      p.AppendBoldLine("Sense")
                                      p.AppendBoldLine("Type")
                                      ' "Energisation" shows AlarmRelayEnergisation, and
                                      ' "Silencing" shows AlarmSilent.
                                      p.AppendBoldLine("Energisation")
                                      p.AppendBoldLine("Silencing")
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      ' Alarm(0) must be assigned. The array elements start as
                                      ' Nothing.
                                      p.AppendLine(data.Channel(0).Alarm(0).AlarmOn)
                                      ' AlarmOff is printed only for Alarm(0). The AlarmOff of
                                      ' Alarm(1) is never read.
                                      p.AppendLine(data.Channel(0).Alarm(0).AlarmOff)
                                      p.AppendLine(data.Channel(0).Alarm(0).AlarmDirection)
                                      p.AppendLine(data.Channel(0).Alarm(0).AlarmRelayType)
                                      p.AppendLine(data.Channel(0).Alarm(0).AlarmRelayEnergisation)
                                      ' AlarmSilent has no initializer in AlarmDataBlock, so
                                      ' unlike the other alarm fields it is Nothing unless the
                                      ' caller sets it, and it is passed to AppendLine as that.
                                      p.AppendLine(data.Channel(0).Alarm(0).AlarmSilent)
                                  End Sub)
                              End Sub)
                              ' Same six fields for Channel(1), still from Alarm(0).
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      p.AppendLine(data.Channel(1).Alarm(0).AlarmOn)
                                      p.AppendLine(data.Channel(1).Alarm(0).AlarmOff)
                                      p.AppendLine(data.Channel(1).Alarm(0).AlarmDirection)
                                      p.AppendLine(data.Channel(1).Alarm(0).AlarmRelayType)
                                      p.AppendLine(data.Channel(1).Alarm(0).AlarmRelayEnergisation)
                                      p.AppendLine(data.Channel(1).Alarm(0).AlarmSilent)
                                  End Sub)
                              End Sub)
                              ' Same six fields for Channel(2), still from Alarm(0).
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      p.AppendLine(data.Channel(2).Alarm(0).AlarmOn)
                                      p.AppendLine(data.Channel(2).Alarm(0).AlarmOff)
                                      p.AppendLine(data.Channel(2).Alarm(0).AlarmDirection)
                                      p.AppendLine(data.Channel(2).Alarm(0).AlarmRelayType)
                                      p.AppendLine(data.Channel(2).Alarm(0).AlarmRelayEnergisation)
                                      p.AppendLine(data.Channel(2).Alarm(0).AlarmSilent)
                                  End Sub)
                              End Sub)
                              ' Same six fields for Channel(3), still from Alarm(0).
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      p.AppendLine(data.Channel(3).Alarm(0).AlarmOn)
                                      p.AppendLine(data.Channel(3).Alarm(0).AlarmOff)
                                      p.AppendLine(data.Channel(3).Alarm(0).AlarmDirection)
                                      p.AppendLine(data.Channel(3).Alarm(0).AlarmRelayType)
                                      p.AppendLine(data.Channel(3).Alarm(0).AlarmRelayEnergisation)
                                      p.AppendLine(data.Channel(3).Alarm(0).AlarmSilent)
                                  End Sub)
                              End Sub)
                          End Sub)
                          ' The Alarm High section reads Alarm(1) of each channel and shows only
                          ' four fields, not the six of Alarm Low.
                          trg.DoTableRow(Sub(tr)
                              ' "Alarm High" takes the first heading cell, in the same position as
                              ' "Alarm Low" above.
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine("Alarm High")
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.TextAlignment = TextAlignment.Center
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine("Channel 1")
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.TextAlignment = TextAlignment.Center
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine("Channel 2")
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.TextAlignment = TextAlignment.Center
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine("Channel 3")
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.TextAlignment = TextAlignment.Center
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine("Channel 4")
                                  End Sub)
                              End Sub)
                          End Sub)
                          ' Alarm High values row: a label cell, then four channel cells of four
                          ' lines each, all read from Alarm(1).
                          trg.DoTableRow(Sub(tr)
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      ' Keep these four labels in step with the four values in
                                      ' each cell at 389 to 418.
                                      p.AppendBoldLine("On Threshold")
                                      ' There is no "Off Threshold" line here, so "Sense" is the
                                      ' second label and AlarmDirection is the second value.
                                      p.AppendBoldLine("Sense")
                                      p.AppendBoldLine("Type")
                                      p.AppendBoldLine("Energisation")
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      ' Alarm(1) must be assigned for every channel shown.
                                      p.AppendLine(data.Channel(0).Alarm(1).AlarmOn)
                                      ' AlarmDirection is the second value line, beside "Sense".
                                      ' The AlarmOff and AlarmSilent of Alarm(1) are not printed.
                                      p.AppendLine(data.Channel(0).Alarm(1).AlarmDirection)
                                      p.AppendLine(data.Channel(0).Alarm(1).AlarmRelayType)
                                      p.AppendLine(data.Channel(0).Alarm(1).AlarmRelayEnergisation)
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      ' Same four fields for Channel(1), from Alarm(1).
                                      p.AppendLine(data.Channel(1).Alarm(1).AlarmOn)
                                      p.AppendLine(data.Channel(1).Alarm(1).AlarmDirection)
                                      p.AppendLine(data.Channel(1).Alarm(1).AlarmRelayType)
                                      p.AppendLine(data.Channel(1).Alarm(1).AlarmRelayEnergisation)
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      ' Same four fields for Channel(2), from Alarm(1).
                                      p.AppendLine(data.Channel(2).Alarm(1).AlarmOn)
                                      p.AppendLine(data.Channel(2).Alarm(1).AlarmDirection)
                                      p.AppendLine(data.Channel(2).Alarm(1).AlarmRelayType)
                                      p.AppendLine(data.Channel(2).Alarm(1).AlarmRelayEnergisation)
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      ' Only Alarm(0) and Alarm(1) are read for any channel, so
                                      ' Alarm(2), the third element of each channel's array, never
                                      ' reaches the certificate.
                                      p.AppendLine(data.Channel(3).Alarm(1).AlarmOn)
                                      p.AppendLine(data.Channel(3).Alarm(1).AlarmDirection)
                                      p.AppendLine(data.Channel(3).Alarm(1).AlarmRelayType)
                                      p.AppendLine(data.Channel(3).Alarm(1).AlarmRelayEnergisation)
                                  End Sub)
                              End Sub)
                          End Sub)
                          ' The Comments heading spans all five columns, like the section heading
                          ' at 147.
                          trg.DoTableRow(Sub(tr)
                              ' The Comments heading is bordered like the other heading cells.
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  ' The span of 5 matches the five columns set by the heading and
                                  ' channel rows of this table.
                                  tc.ColumnSpan = 5
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine("Comments")
                                  End Sub)
                              End Sub)
                          End Sub)
                          ' Empty lines leave blank space under the heading for written comments.
                          trg.DoTableRow(Sub(tr)
                              tr.DoTableCell(Sub(tc)
                                  ' This cell has no border, so the writing area is unboxed and
                                  ' covers all five columns.
                                  tc.ColumnSpan = 5
                                  tc.DoParagraph(Sub(p)
                                      ' The five empty lines set the height of the writing space,
                                      ' about one text line per call. Adding or removing calls
                                      ' makes the area taller or shorter.
                                      p.AppendBoldLine("")
                                      p.AppendBoldLine("")
                                      p.AppendBoldLine("")
                                      p.AppendBoldLine("")
                                      p.AppendBoldLine("")
                                  End Sub)
                              End Sub)
                          End Sub)
                      End Sub)
                  End Sub)
        ' Conformity section. The bold instruction line is fixed text, and the per-company
        ' statement follows after a blank line.
        d.DoTable(Sub(t)
                      ' The conformity table has one cell per row, so no ColumnSpan is needed.
                      t.DoTableRowGroup(Sub(trg)
                          trg.DoTableRow(Sub(tr)
                              ' Only the heading cell is bordered. The body cell below is not.
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine("Certificate of Conformity")
                                  End Sub)
                              End Sub)
                          End Sub)
                          trg.DoTableRow(Sub(tr)
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      ' This instruction is a fixed literal in upper case and is
                                      ' printed on every certificate, whatever the data holds.
                                      p.AppendBoldLine("MUST BE INSTALLED WITH THE APPROPRIATE INSTRUCTIONS MANUAL")
                                      ' A blank line separates the fixed instruction from the
                                      ' company statement.
                                      p.AppendLine("")
                                      ' CompanyConformity is the only conformity text taken from
                                      ' the data. It is printed as stored, and it is Nothing
                                      ' unless the caller sets it.
                                      p.AppendLine(data.CompanyConformity)
                                  End Sub)
                              End Sub)
                          End Sub)
                      End Sub)
                  End Sub)
        ' Sign-off grid. Each row has a label, an empty bordered box for a name, "Date", and an
        ' empty bordered box for the date, to be filled in by hand.
        d.DoTable(Sub(t)
                      ' Sign-off table: three sign-off rows, a spacer row and a document number
                      ' row, each with four cells so the columns line up.
                      t.DoTableRowGroup(Sub(trg)
                          trg.DoTableRow(Sub(tr)
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.DoParagraph(Sub(p)
                                      ' First sign-off label. The text is printed exactly as
                                      ' written here.
                                      p.AppendBoldLine("Build by")
                                  End Sub)
                              End Sub)
                              ' Empty bordered cell for the name. Its single empty line gives the
                              ' box the height of one text line.
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.DoParagraph(Sub(p)
                                      p.AppendLine("")
                                  End Sub)
                              End Sub)
                              ' "Date" label for the first sign-off row.
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine("Date")
                                  End Sub)
                              End Sub)
                              ' Empty bordered box for the date, one line high.
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.DoParagraph(Sub(p)
                                      p.AppendLine("")
                                  End Sub)
                              End Sub)
                          End Sub)
                          ' Second sign-off row, with the same four-cell pattern: label, name box,
                          ' "Date", date box.
                          trg.DoTableRow(Sub(tr)
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.DoParagraph(Sub(p)
                                      ' Label for the inspection and test sign-off.
                                      p.AppendBoldLine("Inspected/Tested by")
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.DoParagraph(Sub(p)
                                      p.AppendLine("")
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine("Date")
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.DoParagraph(Sub(p)
                                      p.AppendLine("")
                                  End Sub)
                              End Sub)
                          End Sub)
                          ' Third sign-off row, with the same four-cell pattern as the two above.
                          trg.DoTableRow(Sub(tr)
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.DoParagraph(Sub(p)
                                      ' Label for the dispatch sign-off.
                                      p.AppendBoldLine("Released for dispatch by")
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.DoParagraph(Sub(p)
                                      p.AppendLine("")
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine("Date")
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.BorderBrush = Brushes.Black
                                  tc.BorderThickness = New Thickness(1)
                                  tc.DoParagraph(Sub(p)
                                      p.AppendLine("")
                                  End Sub)
                              End Sub)
                          End Sub)
                          ' Borderless spacer row that separates the sign-off boxes from the
                          ' document number row.
                          trg.DoTableRow(Sub(tr)
                              ' The spacer cells hold " " or "", both of which show as blank.
                              ' Keeping four cells keeps this row in step with the four-column
                              ' grid.
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine(" ")
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      p.AppendLine(" ")
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine("")
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      p.AppendLine("")
                                  End Sub)
                              End Sub)
                          End Sub)
                          ' The document number and version are literals printed on every
                          ' certificate. They do not come from DataBlock, so changing them means
                          ' changing this code.
                          trg.DoTableRow(Sub(tr)
                              ' The document number row has no borders, unlike the sign-off rows
                              ' above it.
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      p.AppendBoldLine("Document Number")
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      ' Printed exactly as written. No field of DataBlock affects
                                      ' it.
                                      p.AppendLine("F10233")
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      ' Label for the version in the fourth cell.
                                      p.AppendBoldLine("Document version")
                                  End Sub)
                              End Sub)
                              tr.DoTableCell(Sub(tc)
                                  tc.DoParagraph(Sub(p)
                                      ' The version is a literal string, so it is printed as "1.0"
                                      ' with no number formatting.
                                      p.AppendLine("1.0")
                                  End Sub)
                              End Sub)
                          End Sub)
                      End Sub)
                  End Sub)
        ' Returns the finished document. Each call builds a new instance, and Generate itself only
        ' reads from data and never assigns to it.
        Return d
    End Function
    ''' <summary>
    ''' Per-channel settings, held as text that is already formatted for printing. The fields start
    ''' as "" so an unset field prints as empty.
    ''' </summary>
    Class ChannelDataBlock
        ''' <summary>
        ''' Printed under "Type" in the channel settings block.
        ''' </summary>
        Public Type As String = ""
        Public Location As String = ""
        Public GasName As String = ""
        Public Range As String = ""
        ''' <summary>
        ''' Joined after Range with one space on the same printed line.
        ''' </summary>
        Public Unit As String = ""
        ''' <summary>
        ''' The upper bound 2 gives three elements (0 to 2), each Nothing until assigned. Generate
        ''' reads elements 0 and 1.
        ''' </summary>
        Public Alarm As AlarmDataBlock() = New AlarmDataBlock(2) {}
        ''' <summary>
        ''' InterpretLow, ApplyZFS and StabilisationTime are printed in the channel settings block,
        ''' under "Interpret Low", "Zero Suppression" and "Stabilization Time".
        ''' </summary>
        Public InterpretLow As String = ""
        Public ApplyZFS As String = ""
        Public ResetTime As String = ""
        Public StabilisationTime As String = ""
        Public Alarm1Silent As String = ""
        Public InputScaleLimit As String = ""
    End Class
    ''' <summary>
    ''' Everything the certificate prints. The string fields have no initializer, so they start as
    ''' Nothing.
    ''' </summary>
    Class DataBlock
        ''' <summary>
        ''' Printed bold at the top of the header's company block.
        ''' </summary>
        Public CompanyName As String
        Public CompanyAddress As String
        Public CompanyPhone As String
        Public CompanyEmail As String
        Public CompanyWebsite As String
        ''' <summary>
        ''' Unlike the other company fields, an empty value here does not print as blank. It
        ''' switches the header to the built-in logo.
        ''' </summary>
        Public CompanyLogo As String
        ''' <summary>
        ''' Printed in the conformity section, after the fixed instruction and a blank line.
        ''' </summary>
        Public CompanyConformity As String
        ''' <summary>
        ''' SerialNumber and SalesOrderNumber are printed in the identification table with no check.
        ''' </summary>
        Public SerialNumber As String
        Public SalesOrderNumber As String
        Public SystemName As String
        Public SystemType As String
        Public LanguageType As String
        Public LanguageName As String
        Public ModBusAddress As String
        Public MenuDisplayContrast As String
        Public ChannelDisplayContrast As String
        ''' <summary>
        ''' Each relay's type and energisation are declared as a pair here, but they print in a
        ''' different order: all types first, then all energisations.
        ''' </summary>
        Public CommonRelayLowType As String
        Public CommonRelayLowEnergisation As String
        Public CommonRelayHighType As String
        Public CommonRelayHighEnergisation As String
        Public CommonRelayFaultType As String
        Public CommonRelayFaultEnergisation As String
        Public SounderAVDriveType As String
        Public BeaconAVDriveType As String
        ''' <summary>
        ''' Printed under "Mains fail mode" as the last line of the relay column.
        ''' </summary>
        Public MainsFailConfig As String
        Public PellSaverThreshold As String
        ''' <summary>
        ''' The upper bound 4 gives five elements (0 to 4), each Nothing until assigned. Generate
        ''' reads elements 0 to 3.
        ''' </summary>
        Public Channel As ChannelDataBlock() = New ChannelDataBlock(4) {}
    End Class
    ''' <summary>
    ''' One alarm level of a channel, held as display text.
    ''' </summary>
    Class AlarmDataBlock
        ''' <summary>
        ''' AlarmOn is printed in both alarm blocks, as "On Threshold".
        ''' </summary>
        Public AlarmOn As String = ""
        ''' <summary>
        ''' AlarmOff is printed only for the low alarm, Alarm(0).
        ''' </summary>
        Public AlarmOff As String = ""
        Public AlarmDirection As String = ""
        Public AlarmRelayType As String = ""
        Public AlarmRelayEnergisation As String = ""
        Public AlarmSilent As String
    End Class
    ''' <summary>
    ''' Sizes are in millimetres and converted to WPF units. For A4 with a 12 mm margin the page is
    ''' about 793.7 x 1122.5 units, with about 45.35 units of padding on each side. That leaves
    ''' roughly 703 units of content width.
    ''' </summary>
    Public Sub New(width As Single, height As Single, margin As Single)
        ' The page size of a FlowDocument is in device-independent units, so the millimetre
        ' arguments go through MMToPixel before they are stored.
        Me.PageWidth = MMToPixel(width)
        ' The height sets how much fits on one page. Content taller than that flows onto a further
        ' page when the document is paginated.
        Me.PageHeight = MMToPixel(height)
        ' FlowDocument fits as many columns of ColumnWidth as the page allows. Setting it to the
        ' full page width, which is wider than the padded content area, leaves room for only one
        ' column. The tables then use the whole width.
        Me.ColumnWidth = MMToPixel(width)
        ' One value sets all four sides, so the left, top, right and bottom padding are equal.
        Me.PagePadding = New Thickness(MMToPixel(margin))
    End Sub

    ''' <summary>
    ''' Converts millimetres to WPF device-independent units of 1/96 inch. These match physical
    ''' pixels only at 96 DPI. Example: 210 mm / 25.4 = 8.268 in, x 96 = 793.7. The result is
    ''' Single, so it is not rounded.
    ''' </summary>
    Public Shared Function MMToPixel(mm As Single) As Single

        ' There are exactly 25.4 mm in an inch. The F suffix makes the literal a Single, so the
        ' division stays in Single. For example, 12 mm becomes about 0.4724 inch.
        Dim pixel = mm / 25.4F 'convert from mm to inch
        ' WPF defines 96 device-independent units per inch, so 1 mm becomes 3.78 units and 0.4724
        ' inch becomes about 45.35.
        pixel *= 96 'convert from inch to pixel
        Return pixel
    End Function
End Class
End Namespace
