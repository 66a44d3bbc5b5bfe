#!/usr/bin/env bash
# Shell glue: "bash run.sh test" builds and runs all the tests; "bash run.sh start" starts the program.
# Both start the stand-ins of stubs/ first (see README).
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
export TZDIR="$PWD/stubs/zoneinfo"   # Windows time-zone ids for IsMarketClosed
export STUB_API_KEY=${STUB_API_KEY:-stub-key}

# Made-up daily prices (weekdays, 400 days up to today) for a few tickers of Markets.
make_prices() {
  local dir=$1; shift; mkdir -p "$dir"
  local days; days=$(seq 400 -1 0 | sed 's/.*/& days ago/' | date -f - '+%F %u')
  for t in "$@"; do
    awk -v seed="$(cksum <<<"$t" | cut -d' ' -f1)" 'BEGIN { srand(seed); p = 50 + rand() * 100 }
      $2 < 6 { o = p; p = p * (1 + (rand() - 0.5) * 0.04); h = (o > p ? o : p) * (1 + rand() * 0.01)
               l = (o < p ? o : p) * (1 - rand() * 0.01)
               printf "%s,%.2f,%.2f,%.2f,%.2f,%d\n", $1, o, h, l, p, 1000000 + int(rand() * 9000000) }' <<<"$days" > "$dir/$t.csv"
  done
}

# A CA (its own name each run, so the trust store never holds two of one name) and a certificate
# for localhost; the CA is added to Mono's trust store (MailKit checks the certificate).
make_cert() {
  local dir=$1; mkdir -p "$dir"
  openssl req -x509 -newkey rsa:2048 -nodes -days 7 -subj "/CN=ShareTradingEngine stand-in CA $(date +%s%N)" \
    -keyout "$dir/ca.key" -out "$dir/ca.crt" 2>/dev/null
  openssl req -newkey rsa:2048 -nodes -subj "/CN=localhost" -keyout "$dir/server.key" -out "$dir/server.csr" 2>/dev/null
  printf 'subjectAltName=DNS:localhost,IP:127.0.0.1\nextendedKeyUsage=serverAuth\n' > "$dir/server.ext"
  openssl x509 -req -in "$dir/server.csr" -CA "$dir/ca.crt" -CAkey "$dir/ca.key" -CAcreateserial -days 7 \
    -extfile "$dir/server.ext" -out "$dir/server.crt" 2>/dev/null
  cat "$dir/server.crt" "$dir/server.key" > "$dir/server.pem"
  cert-sync --user "$dir/ca.crt" >/dev/null
}

wait_port() { for _ in $(seq 100); do (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null && return; sleep 0.2; done; echo "port $1 not up" >&2; exit 1; }

stubs_up() {
  local dir=$1
  dotnet build stubs/Servers -v q -nologo >/dev/null
  export STUB_PRICES=$dir/prices
  make_prices "$STUB_PRICES" AAPL MSFT NVDA BHP TLS CBA
  dotnet stubs/Servers/bin/Debug/net10.0/Servers.dll prices 8401 "$STUB_API_KEY" "$STUB_PRICES" &
  make_cert "$dir/cert"
  export STUB_OUTBOX=$dir/outbox
  dotnet stubs/Servers/bin/Debug/net10.0/Servers.dll smtp 8425 "$dir/cert/server.pem" "$STUB_OUTBOX" &
  trap 'kill $(jobs -p) 2>/dev/null' EXIT
  wait_port 8401
  wait_port 8425
  export TIINGO_URL=http://127.0.0.1:8401 ALPHAVANTAGE_URL=http://127.0.0.1:8401 SMTP_SERVER=localhost SMTP_PORT=8425
}

case "${1:-}" in
  test)
    export XDG_DATA_HOME=$(mktemp -d)
    export TZ=/usr/share/zoneinfo/America/New_York   # west of UTC; a full path, as TZDIR is stubs/zoneinfo
    stubs_up "$XDG_DATA_HOME/stubs"
    xvfb-run -a -s "-screen 0 1600x1050x24" dotnet test tests/ShareTradingEngine.Tests
    ;;
  start)
    stubs_up "$(mktemp -d)"
    echo "Stand-in API key: $STUB_API_KEY; registration emails go to $STUB_OUTBOX"
    dotnet build src -v q -nologo
    if [ -n "${DISPLAY:-}" ]; then mono src/bin/Debug/net48/ShareTradingEngine.exe
    else xvfb-run -a -s "-screen 0 1600x1050x24" mono src/bin/Debug/net48/ShareTradingEngine.exe; fi
    ;;
  *) echo "usage: bash run.sh test|start" >&2; exit 2 ;;
esac
