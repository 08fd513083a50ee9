# Settings of the local site and its stand-ins, read by run/start, run/stop and run/test.
# The mail port must equal system.net/mailSettings in src/web.config; the database ones its connection string.
ROOT=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
SITE_PORT=${SITE_PORT:-8080}
FCGI_PORT=${FCGI_PORT:-9000}
SMTP_PORT=2525
SMS_PORT=${SMS_PORT:-8025}
DB_NAME=patientportal
DB_USER=portal
DB_PASSWORD=portal
# where the stand-ins write: received mails, the SMS outbox, logs and pid files
RUN_DIR=${RUN_DIR:-$ROOT/.run}
MAIL_LOG=$RUN_DIR/mail.log
SMS_OUTBOX=$RUN_DIR/sms-outbox.txt
