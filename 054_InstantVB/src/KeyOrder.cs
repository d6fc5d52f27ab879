/// <summary>
/// Which end of a term SearchTermIndex keys on: its start (Normal) or its end (Reverse).
/// </summary>
internal enum KeyOrder
{
	Normal,
	Reverse
}
