Imports Infragistics.UltraChart.Resources

Public Class Labels
  Implements IRenderLabel

  ''' <summary>
  ''' Emitted for each rendered label.  Format the label output here.
  ''' Return string value replaces the item label.This value replaces 
  ''' the item generating the label and accessible within the method via the
  ''' passed Context variable.
  ''' This method is executed on the server hosting TORSATRA. 
  ''' This method should be optimized for speed and should be as small as possible.
  ''' This method should always return a String.
  ''' </summary>
  Public Function ToString(ByVal context As Hashtable) As String Implements IRenderLabel.ToString

    ' C0 uses the current culture's currency symbol and drops the decimals, so 1234.56 shows as
    ' $1,235 under en-US. vbCrLf puts the value on a second line.
    ToString = context("ITEM_LABEL") & vbCrLf & CDec(context("DATA_VALUE")).ToString("C0")
  End Function

End Class
