/*
 * Drives audio playback through the Windows MCI string interface, sending text commands to a
 * single device opened under the alias MediaFile, so each player has one file open at a time. Open
 * must succeed before Play does anything. Play then starts a 100 ms forms timer whose ticks read
 * the current position in seconds and raise PositionChanged, and Stop and Close halt that timer.
 * Position, length, mode and volume queries all write into one shared 128-character buffer and
 * parse it, so these calls should not overlap.
 */
using System;
using System.Text;
using System.Runtime.InteropServices;
using System.Windows.Forms;


namespace MediaControl
{
	public delegate void PositionEventHandler(object sender, PositionChangedEventArgs e); 

	public class AudioPlayer
	{
		[DllImport("winmm.dll", EntryPoint="mciSendString")]
		private static extern long mciSendString(string strCommand,StringBuilder strReturn,
			 int iReturnLength, IntPtr hwndCallback); 

		/// <summary>
		/// Reply buffer shared by every status query; its Capacity is passed as the maximum reply
		/// length.
		/// </summary>
		private StringBuilder strBuffer = new StringBuilder(128); 

		public bool bFileIsOpen = false;		
		private bool bRepeat = false;		
		private bool bPause = false;


		private System.Windows.Forms.Timer timer1;
		public event PositionEventHandler PositionChanged; 
		private string strCommand;
		private int intSecond;


		public AudioPlayer()
		{
			this.timer1 = new System.Windows.Forms.Timer();
			this.timer1.Enabled=false;
			// A Windows Forms timer ticks on the UI thread's message loop, so PositionChanged
			// handlers run there too.
			this.timer1.Interval = 100;  
			this.timer1.Tick += new System.EventHandler(timer1_Tick);
		}

		private void timer1_Tick(
			object sender, System.EventArgs e)
		{
			PositionChangedEventArgs n = 
				new PositionChangedEventArgs(Position); 

			if (PositionChanged != null) 
				PositionChanged(this, n); 
		} 

		public void Close()
		{
			strCommand = "close MediaFile";
			mciSendString(strCommand,null,0,IntPtr.Zero);
			timer1.Enabled=false;
			bFileIsOpen=false;
		}
		public void Stop()
		{
			// Setting Position sends a play-from-0 command, so the stream is rewound to the start
			// before the stop command halts it.
			this.Position =0;
			strCommand = "stop MediaFile";
			mciSendString(strCommand,null,0,IntPtr.Zero);
			timer1.Enabled=false;
		}

    public bool Pause
    {
      get
      {
			  return bPause;
      }
      set
      {
			  bPause = value;
			  if(bPause) strCommand = "pause MediaFile" ;
			  else strCommand = "resume MediaFile";

			  mciSendString(strCommand,null,0,IntPtr.Zero);
			
      }
    }

		public void Open(string sFileName)
		{
			// An open or still-playing alias is closed first, because the alias MediaFile can
			// refer to only one device.
			if (bFileIsOpen || this.Status() == "playing")
			{
				this.Close();
			}
			strCommand ="open \"" + sFileName + "\" type mpegvideo alias MediaFile"; 
			
			// mciSendString returns zero on success, so the flag is true only when the open
			// command succeeded.
			bFileIsOpen = mciSendString(strCommand,null,0,IntPtr.Zero) == 0;
		}

		public void Play()
		{
			if (bFileIsOpen ==true)
			{
				strCommand ="play MediaFile" ;
				
				// REPEAT makes MCI restart from the beginning each time the end is reached.
				if (this.Repeat == true )
					strCommand += " REPEAT";
				
				mciSendString(strCommand,null,0,IntPtr.Zero);
				timer1.Enabled=true;
			}			
		}
		
		public void SetAudioOff()
		{
			strCommand ="setaudio MediaFile off";
			mciSendString(strCommand,null,0,IntPtr.Zero);
		}

		public void SetAudioOn()
		{
			strCommand ="setaudio MediaFile on";
			mciSendString(strCommand,null,0,IntPtr.Zero);
		}

    public int Position
    {
      get
      {
			strCommand = "status MediaFile position";
			mciSendString(strCommand,strBuffer,strBuffer.Capacity,IntPtr.Zero);
			intSecond = Int32.Parse(strBuffer.ToString());
			// MCI reports milliseconds by default, and integer division truncates: 65432 ms gives
			// 65 seconds.
			intSecond = intSecond/1000;
			return intSecond;
      }
      set
      {
	    	intSecond = value;
			intSecond = intSecond * 1000;
			// A play command starts playback at the given point even when stopped or paused; 90
			// seconds becomes play from 90000.
			strCommand = "play MediaFile from " + intSecond.ToString() ;
			mciSendString(strCommand,null,0,IntPtr.Zero);
      }
    }



		public int Duration()
		{
			strCommand = "status MediaFile length";
			mciSendString(strCommand,strBuffer,strBuffer.Capacity,IntPtr.Zero);

			int duration = Int32.Parse(strBuffer.ToString());
			duration = duration /1000;
			return duration;
		}

		public string Status()
		{
			mciSendString("status MediaFile mode",this.strBuffer,this.strBuffer.Capacity,IntPtr.Zero);
			return strBuffer.ToString();
		}
    public int Volume
    {
      get
      {
			// An empty mode reply is treated as no open device and yields 0.
			if (this.Status()!= "")
			{
				mciSendString("status MediaFile volume",this.strBuffer,this.strBuffer.Capacity,IntPtr.Zero);
				return Convert.ToInt32(strBuffer.ToString());
			}
			else return 0;
      }
      set
      {
			// Values above 1000 are rejected with a message box, and no command is sent.
			if (value <=1000)
				mciSendString ("setaudio MediaFile volume to " + value.ToString(),null,0,IntPtr.Zero);
			else MessageBox.Show("Volume value must be smaller than 1000");
      }
    }
    public bool Repeat
    {
      get
      {
        return bRepeat;
      }
      set
      {
        bRepeat = value;
      }
    }


		public string TimeCalculation(int intSecond)
		{
			// For example, 3725 seconds gives hh 1, mm 62 mod 60 = 2 and ss 5, so the result is
			// "01:02:05".
			int hh = intSecond/3600;
			int mm = intSecond/60;
			mm %= 60;
			intSecond %=60;
			
			string strTime = hh.ToString("00")+":"+mm.ToString("00")+":"+intSecond.ToString("00");
			return strTime;
		}

	}
}
