// Keeps the date up to which the licence is locked (reserved) to this machine. The program's
// subclass decides where the date is stored.
using System;

namespace SolveRa {

    public abstract class LicenseReservedPersister {

        public abstract void PersistReservedDate(DateTime reservedTo);

        // A date in the past (new DateTime(0) when none is stored) means the licence is not locked.
        public abstract DateTime ReadReservedDate();
    }
}
