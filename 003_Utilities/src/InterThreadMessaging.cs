/*
 * Records which numbered threads, 0 through 31, have registered, keeping one bit per ID in a
 * shared static mask that is updated under a lock, and reports duplicates or out-of-range IDs
 * through ITM_State.
 */
namespace Utilities {
    public class InterThreadMessaging {
        private const int MAXIMUM_THREADS = 32;

        /// <summary>
        /// Bit n is set once thread ID n registers; ID 5 corresponds to 0x20.
        /// </summary>
        private static uint registered_threads = 0;
        private static readonly object registration_lock = new object ();

        public enum ITM_State {
            SUCCESS = 0,
            DUPLICATE_THREAD = 1,
            THREAD_ID_OUT_OF_RANGE = 2,
            THREAD_REGISTERED = 3,
            THREAD_NOT_REGISTERED = 4,
            NOT_SPECIFIED = 5,
        }


        #region private methods
        /// <summary>
        /// Out-of-range IDs return false without shifting, because C# would mask a shift count of
        /// 32 or more.
        /// </summary>
        private static bool thread_registered (int thread_ID) {
            bool registered = false;
            
            if ((thread_ID >= 0) && (thread_ID < MAXIMUM_THREADS)) {
                uint mask = 1u << thread_ID;
                registered = ((registered_threads & mask) != 0);
            }
            return registered;
        }
        #endregion

        #region public methods
        public static ITM_State register_thread (int thread_ID) {
            ITM_State result = ITM_State.NOT_SPECIFIED;

            if ((thread_ID >= 0) && (thread_ID < MAXIMUM_THREADS)) {
                uint mask = 1u << thread_ID;

                // First check to see if the thread is already registered
                lock (registration_lock) {
                    if (thread_registered(thread_ID)) {
                        result = ITM_State.DUPLICATE_THREAD;
                    } else {
                        registered_threads |= mask;
                        result = ITM_State.SUCCESS;
                    }
                }
            } else {
                result = ITM_State.THREAD_ID_OUT_OF_RANGE;
            }
            return result;
        }
        #endregion

    }
}
