# Sourced by start.sh and run-tests.sh: starts the SQL Server stand-in (stubs/SqlServer) on
# 127.0.0.1:$SQLSERVER_PORT (1433) with its databases in $SQLSERVER_DATA, unless one listens there.
# Windows integrated logins go through GSSAPI's NTLM (gss-ntlmssp), which takes its user from
# NTLM_USER_FILE (DOMAIN:user:password); the stand-in checks no password.
export SQLSERVER_PORT=${SQLSERVER_PORT:-1433} SQLSERVER_DATA=${SQLSERVER_DATA:-$PWD/sqldata}
export NTLM_USER_FILE=$SQLSERVER_DATA/ntlm-user
mkdir -p "$SQLSERVER_DATA"
[ -f "$NTLM_USER_FILE" ] || echo "WORKGROUP:$(id -un):-" > "$NTLM_USER_FILE"
if ! (exec 3<>/dev/tcp/127.0.0.1/$SQLSERVER_PORT) 2>/dev/null; then
  [ -f stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll ] || dotnet build stubs/SqlServer/SqlServer.vbproj -nologo -v q || exit 1
  dotnet stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll > "$SQLSERVER_DATA/server.log" 2>&1 &
  SQLSERVER_PID=$!
  for i in $(seq 100); do grep -q ready "$SQLSERVER_DATA/server.log" && break; sleep 0.1; done
fi
