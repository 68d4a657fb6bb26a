// Stand-in for the licence-key component that CheckRegistration uses (CDkey, CryptoX).
// The real component cannot be had here; this one never answers CDOkay.
using System;

public class CDkey
{
	public enum CDStatus { CDOkay, CDExpired, CDInvalid }

	public int Modulus { get; set; }

	// No key is valid here: a date already past reports CDExpired, anything else CDInvalid.
	public object Status(string sName, ref string sKey, ref DateTime dDate, ref string sProductKey)
	{
		return dDate < DateTime.Today ? CDStatus.CDExpired : CDStatus.CDInvalid;
	}
}

public class CryptoX
{
}
