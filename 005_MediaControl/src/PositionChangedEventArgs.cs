/*
 * Event data carrying one integer playback position, set once at construction and read-only
 * afterwards.
 */
using System;

namespace MediaControl
{
	public class PositionChangedEventArgs : EventArgs
	{
		private int intPosition; 

		public PositionChangedEventArgs( 
			int intNumber)
		{
			intPosition = intNumber; 
		}
		public int NewPosition
		{
			get
			{
				return intPosition; 
			}
		}
	}
}
