''' <summary>
''' Draws integers from lowest to highest with no repeats until the range is used up, then starts a
''' new cycle. Drawn slots in the pool array are overwritten with lowest - 1 to mark them as used. A
''' draw that hits a used slot scans upward, then downward, for a free one.
''' </summary>
Public Class NonRepeatingRandom

Private randomGenerator As Random

''' <summary>
''' Method generates random numbers pools with uniqueness like real random
''' </summary>
''' <param name="lowest">Start number of number pool</param>
''' <param name="highest">End number of number pool</param>
Public Function NextNonRepeating(ByVal lowest As Int32, ByVal highest As Int32) As Int32
	Try

		' When lowest or highest differs from the stored range, the pool is rebuilt and the
		' generator is reseeded from the current milliseconds.
		If Me.poolLowest <> lowest OrElse Me.poolHighest <> highest OrElse Me.pool.Count = 0 Then
			randomGenerator = New Random(System.DateTime.Now.Millisecond)
			ReDim pool(highest)
			For i2 As Int32 = lowest To highest
				pool(i2) = i2
			Next
			Me.poolLowest = lowest
			Me.poolHighest = highest
		End If

		Dim zufallsindex = randomGenerator.Next(lowest, Me.pool.Count)
		Dim zufallszahl = Me.pool(zufallsindex)
		If zufallszahl = lowest - 1 Then
			For i As Int32 = (zufallsindex + 1) To (highest)
				zufallszahl = (Me.pool(i))
				If zufallszahl <> lowest - 1 Then
					zufallsindex = i
					Exit For
				End If
			Next
		End If

		If zufallszahl = lowest - 1 Then
			For i As Int32 = (zufallsindex - 1) To (lowest) Step -1
				zufallszahl = (Me.pool(i))
				If zufallszahl <> lowest - 1 Then
					zufallsindex = i
					Exit For
				End If
			Next
		End If

		' With no free slot in either direction, the pool is refilled and a fresh draw is made.
		If zufallszahl = lowest - 1 Then
			For i As Int32 = (lowest) To (highest)
				Me.pool(i) = i
			Next
			zufallsindex = randomGenerator.Next(lowest, Me.pool.Count)
			zufallszahl = Me.pool(zufallsindex)
		End If

		Me.pool(zufallsindex) = (lowest - 1)

		Return zufallszahl


	Catch ex As Exception
		' On any error the method name is logged and 0 is returned.
		Log.Write(System.Reflection.MethodBase.GetCurrentMethod().Name & AppResources.Strings2.A() & ex.Message, False)
		Return 0
	End Try

End Function

Private pool As Int32()
Private poolLowest As Int32 = 0
Private poolHighest As Int32 = 0

End Class
