/*
 * Delegate type for the Formats event, which receives format name and value.
 */
namespace AxWaveTTS_ActiveX
{
	public delegate void __cWaveTTS_FormatsEventHandler(
		object sender, 
		__cWaveTTS_FormatsEvent e);
}
