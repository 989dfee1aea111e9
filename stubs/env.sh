# Source from the project's root: builds the wtsapi32 stand-in and puts the stand-ins in reach,
# the library on LD_LIBRARY_PATH and the Windows commands on PATH.
mkdir -p stubs/lib
gcc -shared -fPIC -O2 -o stubs/lib/libwtsapi32.so stubs/wtsapi32/wtsapi32.c || return 1
# Mono matches library names case-sensitively, and PCLoginUserInfo also says Wtsapi32.dll.
ln -sf libwtsapi32.so stubs/lib/libWtsapi32.so
export LD_LIBRARY_PATH="$PWD/stubs/lib${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}"
export PATH="$PWD/stubs/bin:$PATH"
export SECURITY_STATE="${SECURITY_STATE:-/tmp/security-state}"
export MONO_IOMAP=all
