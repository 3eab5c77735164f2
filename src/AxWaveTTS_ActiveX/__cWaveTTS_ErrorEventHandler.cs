/*
 * Delegate type for the Error event, which receives an __cWaveTTS_ErrorEvent.
 */
namespace AxWaveTTS_ActiveX
{
	public delegate void __cWaveTTS_ErrorEventHandler(
		object sender, 
		__cWaveTTS_ErrorEvent e);
}
