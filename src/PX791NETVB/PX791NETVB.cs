/*
 * Three enums whose members take implicit values counting up from zero.
 */
namespace PX791NETVB
{

	/// <summary>
	/// TX_0M is 0 and TX_11M is 11.
	/// </summary>
	public enum TX_SPEED
	{
		TX_0M,
		TX_1M,
		TX_2M,
		TX_3M,
		TX_4M,
		TX_5M,
		TX_6M,
		TX_7M,
		TX_8M,
		TX_9M,
		TX_10M,
		TX_11M
	}

	public enum WEP_LENGTH
	{
		WEP_64BIT,
		WEP_128BIT
	}
	public enum NET_ACCESS_MODE
	{
		MODE_PREFER_AP,
		MODE_ONLY_AP,
		MODE_ONLY_ADHOC
	}
}
