''' <summary>
''' A Const is copied into the code that reads it, so a changed BuildDate only shows after those
''' assemblies are rebuilt.
''' </summary>
Public Class BuildDate
	'# This Class contains the build date which should be written last to the output file using the post build event command
	'# This is necessary because the unique build ID is genereated at the compilation moment and this should be exactly equal to the compile date if you want to Decode this Build Date using System.Reflection.Assembly.GetCallingAssembly.GetName().Version
	'# and there is no easy way to find out when the compilation was finished (before writing the compilation results to the output file) so we can use the post build event actually
	'# remark that the date is always 1 day off the actual build date, so this is corrected by taking on extra day
	'#If you want to update it manually on a non-release version then fill out the date between the quotes.
	Public Const BuildDate As Date = #5/1/2023#
End Class
