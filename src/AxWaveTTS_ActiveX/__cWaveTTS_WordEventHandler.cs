/*
 * Delegate type for the Word event, which receives position and length.
 */
namespace AxWaveTTS_ActiveX
{
	public delegate void __cWaveTTS_WordEventHandler(
		object sender, 
		__cWaveTTS_WordEvent e);
}
