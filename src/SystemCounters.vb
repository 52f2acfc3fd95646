' Reads CPU and memory performance counters, creating each counter on first use and keeping it,
' since a rate counter's NextValue reports change since its previous sample and its first reading
' is 0.
Imports System.Diagnostics

Public Class SystemCounters

Private Shared cpuCounter As PerformanceCounter
Private Shared memoryCounter As PerformanceCounter

Public Shared Function GetCpuUsage() As Double
	If cpuCounter Is Nothing Then
		cpuCounter = New PerformanceCounter(AppResources.Strings2.CpuCategory(), AppResources.Strings2.by(), AppResources.Strings2.CpuInstance())
	End If
	Return cpuCounter.NextValue()
End Function

Public Shared Function GetMemoryUsage() As Int32
	If memoryCounter Is Nothing Then
		memoryCounter = New PerformanceCounter(AppResources.Strings2.bz(), AppResources.Strings2.MemoryCounterName())
	End If
	Return CInt(memoryCounter.NextValue)
End Function

End Class
