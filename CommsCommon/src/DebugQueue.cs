using System;

namespace CommsCommon
{
    public class DebugQueue
    {
        public enum DiagDebugType
        {
            Status,
            Error,
            Diagnostic,
            StateMachine
        }

        public enum DiagSource
        {
            Crf,
            Database,
            MainSequencer,
            Internal
        }

        private const int MaxQueueSize = 8192;

        private static DebugQueue _instance;
        private readonly FixedSizedQueue<DebugInfo> _debugQueue;

        public delegate void DebugAddedDelegate(object sender, DebugInfo e);

        // Declare the event
        public event DebugAddedDelegate DebugAddedEvent = null;

        public static DebugQueue Instance
        {
            get
            {
                if (_instance == null)
                {
                    // Only the first instance made is kept, even when two threads get here at once.
                    System.Threading.Interlocked.CompareExchange(ref _instance, new DebugQueue(), null);
                }
                return _instance;
            }
        }

        /// <summary>
        /// The constructor is private, so instances come only from Instance.
        /// </summary>
        private DebugQueue()
        {
            _debugQueue = new FixedSizedQueue<DebugInfo>(MaxQueueSize);
        }


        /// <summary>
        /// Adds a new DebugInfo entry to the queue
        /// </summary>
        /// <param name="debugType">The type of diagnostics info</param>
        /// <param name="source">The component the information comes from</param>
        /// <param name="subSection">The part of the component the information relates to</param>
        /// <param name="data">Information data to store in the queue</param>
        public void Add(DiagDebugType debugType, DiagSource source, String subSection, String data)
        {
            

            // Timestamp is local time, taken before the entry is queued.
            DebugInfo di = new DebugInfo() { DT = DateTime.Now, DebugType = debugType, Source = source, SubSection = subSection, Data = data };
            
            // Failures from Enqueue or starting the thread are discarded so logging never throws
            // to the caller; handler exceptions are raised on the new thread, outside this try.
            try
            {
                _debugQueue.Enqueue(di);

                // Each entry gets its own new thread, so Add returns before listeners run,
                // handlers run off the caller's thread, and entries may reach listeners out of
                // order.
                new System.Threading.Thread(() =>
                {
                    // The event is read once, when the thread runs, not when Add was called, so a
                    // listener attached in between still receives this entry, and one removed
                    // after the read still does.
                    DebugAddedDelegate handler = DebugAddedEvent;
                    if (handler != null)
                    {
                        handler(this, di);
                    }

                }).Start();

            }
            catch (Exception)
            {
            }
        }


        public DebugInfo[] GetData()
        {
            return _debugQueue.ToArray();
        }

    }



    public class DebugInfo : EventArgs, System.ComponentModel.INotifyPropertyChanged
    {
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        private DateTime dt;
        public DateTime DT
        {
            get { return dt; }
            // Each setter raises PropertyChanged even when the value is unchanged.
            set
            {
                dt = value;
                OnPropertyChanged("DT");
            }
        }

        public DebugQueue.DiagDebugType _debugType;
        public DebugQueue.DiagDebugType DebugType
        {
            get { return _debugType; }
            set
            {
                _debugType = value;
                OnPropertyChanged("DebugType");
            }
        }

        public DebugQueue.DiagSource _source;
        public DebugQueue.DiagSource Source
        {
            get { return _source; }
            set
            {
                _source = value;
                OnPropertyChanged("Source");
            }
        }

        public string _subSection;
        public string SubSection
        {
            get { return _subSection; }
            set
            {
                _subSection = value;
                OnPropertyChanged("SubSection");
            }
        }

        public string _data;
        public string Data
        {
            get { return _data; }
            set
            {
                _data = value;
                OnPropertyChanged("Data");
            }
        }


        public override string ToString()
        {
            // Fields are joined with commas and not quoted, so a comma inside SubSection or Data
            // adds extra fields to the line.
            return String.Format("{0},{1},{2},{3},{4}", DT.ToString("dd-MMM-yy HH:mm:ss.fff"), DebugType, Source, SubSection, Data);
        }

        protected void OnPropertyChanged(string propertyName)
        {
            if (PropertyChanged != null)
            {
                PropertyChanged(this,
                    new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }

    }


    public class HeartBeatStatus
    {
        private bool _isActive;

        public bool IsActive
        {
            get { return _isActive; }
            set { _isActive = value; }
        }

    }
}
