' Fills the form's list of other indicators from a fixed table of calls, then connects that list
' to the indicator usage tracking. FillOtherIndicators is the only method here: it loads usage
' data, adds every entry through AddOtherIndicator in a fixed order, registers
' RefreshMostUsedIndics as the click callback on IndicatorsUsage, and finishes with
' MostUsedIndicsLoaded. Each entry gets two strings from StringDecoder, an image from the
' application resources and a numeric value. The whole sequence runs inside one Try block, so a
' failure stops it at that point and is written to the error log.
Imports System.Drawing.Drawing2D
Imports ICSharpCode.SharpZipLib.Zip.Compression.Streams
Imports System.Management

Partial Public Class frm_Main
   Inherits Form

   ''' <summary>
   ''' Builds the list in one pass with no loop or data source: every entry is a hard-coded call, so
   ''' adding, removing or reordering an entry means editing these lines directly. The method
   ''' returns nothing. Its effects come from AddOtherIndicator and IndicatorsUsage.
   ''' </summary>
   Private Sub FillOtherIndicators()
      ' One handler covers every step. If any call throws, the later entries are not added, and
      ' the callback assignment and MostUsedIndicsLoaded are skipped. Entries added before the
      ' failure stay in place.
      Try
         ' Runs before any entry is added. This means usage data is already loaded by the time the
         ' callback is attached and MostUsedIndicsLoaded runs at the end.
         IndicatorsUsage.LoadData()
         ' Each call passes two decoded strings, a resource image and a number. In these calls,
         ' the MovAvg image is paired with -1 and the Indicator image usually with 0.
         ' AddOtherIndicator receives the entries in exactly the order written, so moving a line
         ' changes that order. The first twelve entries all use the MovAvg image and -1.
         AddOtherIndicator(StringDecoder.Decode(410060), StringDecoder.Decode(410118), My.Resources.MovAvg, -1)
         AddOtherIndicator(StringDecoder.Decode(410146), StringDecoder.Decode(410206), My.Resources.MovAvg, -1)
         AddOtherIndicator(StringDecoder.Decode(410236), StringDecoder.Decode(410294), My.Resources.MovAvg, -1)
         AddOtherIndicator(StringDecoder.Decode(410322), StringDecoder.Decode(410382), My.Resources.MovAvg, -1)
         AddOtherIndicator(StringDecoder.Decode(410412), StringDecoder.Decode(410470), My.Resources.MovAvg, -1)
         AddOtherIndicator(StringDecoder.Decode(410498), StringDecoder.Decode(410556), My.Resources.MovAvg, -1)
         AddOtherIndicator(StringDecoder.Decode(410584), StringDecoder.Decode(410654), My.Resources.MovAvg, -1)
         AddOtherIndicator(StringDecoder.Decode(410684), StringDecoder.Decode(410754), My.Resources.MovAvg, -1)
         AddOtherIndicator(StringDecoder.Decode(410786), StringDecoder.Decode(410854), My.Resources.MovAvg, -1)
         AddOtherIndicator(StringDecoder.Decode(410884), StringDecoder.Decode(410954), My.Resources.MovAvg, -1)
         AddOtherIndicator(StringDecoder.Decode(410986), StringDecoder.Decode(411054), My.Resources.MovAvg, -1)
         AddOtherIndicator(StringDecoder.Decode(411084), StringDecoder.Decode(411152), My.Resources.MovAvg, -1)
         ' The Indicator image begins here. Most of the following entries pass 0 as the last
         ' argument. The non-zero values are listed where they occur.
         AddOtherIndicator(StringDecoder.Decode(411182), StringDecoder.Decode(411246), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(411258), StringDecoder.Decode(411324), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(411342), StringDecoder.Decode(411356), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(411378), StringDecoder.Decode(411414), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(411442), StringDecoder.Decode(411506), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(411524), StringDecoder.Decode(411576), My.Resources.Indicator, 0)
         ' This entry passes 2, the only whole number other than 0 and -1 used anywhere in the
         ' list.
         AddOtherIndicator(StringDecoder.Decode(411594), StringDecoder.Decode(411638), My.Resources.Indicator, 2)
         AddOtherIndicator(StringDecoder.Decode(411684), StringDecoder.Decode(411748), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(411780), StringDecoder.Decode(411842), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(411860), StringDecoder.Decode(411912), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(411930), StringDecoder.Decode(411974), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(412010), StringDecoder.Decode(412078), My.Resources.Indicator, 0)
         ' MovAvg entries with -1 are mixed in among Indicator entries from here on, so the two
         ' kinds are not kept in separate blocks.
         AddOtherIndicator(StringDecoder.Decode(412106), StringDecoder.Decode(412156), My.Resources.MovAvg, -1)
         AddOtherIndicator(StringDecoder.Decode(412184), StringDecoder.Decode(412244), My.Resources.MovAvg, -1)
         AddOtherIndicator(StringDecoder.Decode(412274), StringDecoder.Decode(412346), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(412380), StringDecoder.Decode(412452), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(412482), StringDecoder.Decode(412550), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(412568), StringDecoder.Decode(412636), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(412654), StringDecoder.Decode(412718), My.Resources.MovAvg, -1)
         ' This is the first fractional value. Fractions from 1.2 to 1.9 appear only on entries
         ' that use the Indicator image.
         AddOtherIndicator(StringDecoder.Decode(412750), StringDecoder.Decode(412782), My.Resources.Indicator, 1.9)
         AddOtherIndicator(StringDecoder.Decode(412830), StringDecoder.Decode(412878), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(412902), StringDecoder.Decode(412948), My.Resources.MovAvg, -1)
         AddOtherIndicator(StringDecoder.Decode(412978), StringDecoder.Decode(413032), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(413068), StringDecoder.Decode(413116), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(413140), StringDecoder.Decode(413184), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(413198), StringDecoder.Decode(413254), My.Resources.Indicator, 0)
         ' Passes 1.4. The values do not follow the order of the entries, so each one is tied to
         ' its own line rather than computed from position.
         AddOtherIndicator(StringDecoder.Decode(413294), StringDecoder.Decode(413334), My.Resources.Indicator, 1.4)
         AddOtherIndicator(StringDecoder.Decode(413374), StringDecoder.Decode(413408), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(413442), StringDecoder.Decode(413482), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(413542), StringDecoder.Decode(413554), My.Resources.Indicator, 1.8)
         AddOtherIndicator(StringDecoder.Decode(413584), StringDecoder.Decode(413622), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(413640), StringDecoder.Decode(413684), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(413704), StringDecoder.Decode(413752), My.Resources.Indicator, 1.6)
         AddOtherIndicator(StringDecoder.Decode(413770), StringDecoder.Decode(413790), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(413830), StringDecoder.Decode(413876), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(413896), StringDecoder.Decode(413954), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(413978), StringDecoder.Decode(414028), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(414052), StringDecoder.Decode(414092), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(414118), StringDecoder.Decode(414166), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(414208), StringDecoder.Decode(414256), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(414274), StringDecoder.Decode(414332), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(414356), StringDecoder.Decode(414416), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(414440), StringDecoder.Decode(414496), My.Resources.Indicator, 0)
         ' Two consecutive entries both pass 1.9, and the next one passes 1.7. Repeated values are
         ' allowed, because each call stands alone.
         AddOtherIndicator(StringDecoder.Decode(414514), StringDecoder.Decode(414556), My.Resources.Indicator, 1.9)
         AddOtherIndicator(StringDecoder.Decode(414578), StringDecoder.Decode(414632), My.Resources.Indicator, 1.9)
         AddOtherIndicator(StringDecoder.Decode(414652), StringDecoder.Decode(414714), My.Resources.Indicator, 1.7)
         AddOtherIndicator(StringDecoder.Decode(414744), StringDecoder.Decode(414780), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(414796), StringDecoder.Decode(414840), My.Resources.Indicator, 1.3)
         AddOtherIndicator(StringDecoder.Decode(414880), StringDecoder.Decode(414932), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(414946), StringDecoder.Decode(414998), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(415038), StringDecoder.Decode(415070), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(415110), StringDecoder.Decode(415174), My.Resources.MovAvg, -1)
         AddOtherIndicator(StringDecoder.Decode(415206), StringDecoder.Decode(415236), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(415256), StringDecoder.Decode(415290), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(415302), StringDecoder.Decode(415336), My.Resources.MovAvg, -1)
         ' Passes 1.2, the smallest fractional value in the list.
         AddOtherIndicator(StringDecoder.Decode(415384), StringDecoder.Decode(415396), My.Resources.Indicator, 1.2)
         AddOtherIndicator(StringDecoder.Decode(415428), StringDecoder.Decode(415478), My.Resources.MovAvg, -1)
         AddOtherIndicator(StringDecoder.Decode(415510), StringDecoder.Decode(415562), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(415592), StringDecoder.Decode(415646), My.Resources.Indicator, 0)
         ' This MovAvg entry passes 0 instead of the -1 used by the other MovAvg entries. The same
         ' pairing appears again two calls later. A change that assumes the MovAvg image always
         ' comes with -1 would not hold for these two entries.
         AddOtherIndicator(StringDecoder.Decode(415674), StringDecoder.Decode(415704), My.Resources.MovAvg, 0)
         AddOtherIndicator(StringDecoder.Decode(415748), StringDecoder.Decode(415816), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(415846), StringDecoder.Decode(415870), My.Resources.MovAvg, 0)
         AddOtherIndicator(StringDecoder.Decode(415904), StringDecoder.Decode(415946), My.Resources.Indicator, 0)
         ' Passes 1.5, the last fractional value in the list.
         AddOtherIndicator(StringDecoder.Decode(415980), StringDecoder.Decode(416008), My.Resources.Indicator, 1.5)
         AddOtherIndicator(StringDecoder.Decode(416022), StringDecoder.Decode(416052), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(416082), StringDecoder.Decode(416134), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(416182), StringDecoder.Decode(416228), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(416244), StringDecoder.Decode(416304), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(416324), StringDecoder.Decode(416410), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(416424), StringDecoder.Decode(416456), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(416476), StringDecoder.Decode(416506), My.Resources.MovAvg, -1)
         AddOtherIndicator(StringDecoder.Decode(416550), StringDecoder.Decode(416586), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(416602), StringDecoder.Decode(416652), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(416698), StringDecoder.Decode(416716), My.Resources.Indicator, 0)
         AddOtherIndicator(StringDecoder.Decode(416734), StringDecoder.Decode(416764), My.Resources.Indicator, 0)
         ' The last entry uses literal empty strings instead of decoded ones, and it is added
         ' after every decoded entry.
         AddOtherIndicator("", "", My.Resources.Indicator, 0)
         ' The callback is attached only after the whole list has been added, so nothing can
         ' trigger RefreshMostUsedIndics while entries are still being added here. It is assigned
         ' with =, not AddHandler, which sets this one target rather than adding to a list of
         ' handlers.
         IndicatorsUsage.OnClickAdded = AddressOf RefreshMostUsedIndics
         ' Called last, after the usage data, the full list and the callback are all in place.
         MostUsedIndicsLoaded()
      Catch ex As Exception
         ' The exception is logged and not rethrown. The caller therefore cannot tell a complete
         ' list from one that stopped partway.
         cls_Globals.ErrorLog(ex)
      End Try
   End Sub

End Class
