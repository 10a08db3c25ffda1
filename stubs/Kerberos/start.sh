# Stand-in for the Windows domain's sign-in (Kerberos) that Windows Authentication uses: a throwaway MIT
# Kerberos realm on loopback that gives the current user a ticket for MSSQLSvc/localhost, the service that
# Mono's System.Data.SqlClient asks for. Source it (". stubs/Kerberos/start.sh"): it sets up the realm in
# stubs/Kerberos/realm (ignored by git) once, starts the KDC unless it runs, gets the user's ticket and
# exports KRB5_CONFIG and KRB5CCNAME. /etc is left alone. Needs krb5-kdc, krb5-admin-server and krb5-user.

KRB5_REALM_DIR="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)/realm"
export KRB5_CONFIG="$KRB5_REALM_DIR/krb5.conf"
export KRB5_KDC_PROFILE="$KRB5_REALM_DIR/kdc.conf"
export KRB5CCNAME="FILE:$KRB5_REALM_DIR/ccache"

if [ ! -f "$KRB5_REALM_DIR/principal" ]; then
    mkdir -p "$KRB5_REALM_DIR"
    cat > "$KRB5_CONFIG" <<EOF
[libdefaults]
    default_realm = SQLFORMATTER.TEST
    rdns = false
    dns_canonicalize_hostname = false
    dns_lookup_kdc = false
    dns_lookup_realm = false
[realms]
    SQLFORMATTER.TEST = {
        kdc = 127.0.0.1:60088
    }
[domain_realm]
    localhost = SQLFORMATTER.TEST
EOF
    cat > "$KRB5_KDC_PROFILE" <<EOF
[kdcdefaults]
    kdc_ports = 60088
    kdc_tcp_ports = 60088
[realms]
    SQLFORMATTER.TEST = {
        database_name = $KRB5_REALM_DIR/principal
        key_stash_file = $KRB5_REALM_DIR/stash
    }
[logging]
    kdc = FILE:$KRB5_REALM_DIR/kdc.log
EOF
    kdb5_util create -s -r SQLFORMATTER.TEST -P "$(head -c 24 /dev/urandom | base64)" > /dev/null
    kadmin.local -q "addprinc -randkey $(whoami)" > /dev/null
    kadmin.local -q "addprinc -randkey MSSQLSvc/localhost" > /dev/null
    kadmin.local -q "ktadd -k $KRB5_REALM_DIR/user.keytab $(whoami)" > /dev/null
fi

if ! kill -0 "$(cat "$KRB5_REALM_DIR/kdc.pid" 2> /dev/null)" 2> /dev/null; then
    krb5kdc -P "$KRB5_REALM_DIR/kdc.pid"
fi
kinit -k -t "$KRB5_REALM_DIR/user.keytab" "$(whoami)"
